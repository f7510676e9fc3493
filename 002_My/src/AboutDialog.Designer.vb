Partial Class AboutDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    Private Sub InitializeComponent()
        Me.linkLabelCopyright = New System.Windows.Forms.LinkLabel
        Me.labelApplicationName = New System.Windows.Forms.Label
        Me.labelCopyright = New System.Windows.Forms.Label
        Me.buttonOk = New System.Windows.Forms.Button
        Me.labelVersion = New System.Windows.Forms.Label
        Me.labelApplicationVersion = New System.Windows.Forms.Label
        Me.pictureBoxApplicationIcon = New System.Windows.Forms.PictureBox
        Me.panelCopyright = New System.Windows.Forms.Panel
        Me.richTextInfo = New System.Windows.Forms.RichTextBox
        CType(Me.pictureBoxApplicationIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelCopyright.SuspendLayout()
        Me.SuspendLayout()
        '
        'linkLabelCopyright
        '
        Me.linkLabelCopyright.Location = New System.Drawing.Point(25, 275)
        Me.linkLabelCopyright.Name = "linkLabelCopyright"
        Me.linkLabelCopyright.Size = New System.Drawing.Size(445, 19)
        Me.linkLabelCopyright.TabIndex = 5
        Me.linkLabelCopyright.TabStop = True
        Me.linkLabelCopyright.Text = "Copyright (C) 2003-2008, CallaZo Corporation. All rights reserved."
        Me.linkLabelCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.linkLabelCopyright.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'labelApplicationName
        '
        Me.labelApplicationName.Location = New System.Drawing.Point(75, 43)
        Me.labelApplicationName.Name = "labelApplicationName"
        Me.labelApplicationName.Size = New System.Drawing.Size(60, 19)
        Me.labelApplicationName.TabIndex = 2
        Me.labelApplicationName.Text = "Product:"
        Me.labelApplicationName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelCopyright
        '
        Me.labelCopyright.Location = New System.Drawing.Point(75, 22)
        Me.labelCopyright.Name = "labelCopyright"
        Me.labelCopyright.Size = New System.Drawing.Size(60, 19)
        Me.labelCopyright.TabIndex = 0
        Me.labelCopyright.Text = "Library:"
        Me.labelCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'buttonOk
        '
        Me.buttonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonOk.Location = New System.Drawing.Point(380, 305)
        Me.buttonOk.Name = "buttonOk"
        Me.buttonOk.Size = New System.Drawing.Size(90, 25)
        Me.buttonOk.TabIndex = 6
        Me.buttonOk.Text = "&OK"
        '
        'labelVersion
        '
        Me.labelVersion.Location = New System.Drawing.Point(138, 43)
        Me.labelVersion.Name = "labelVersion"
        Me.labelVersion.Size = New System.Drawing.Size(330, 19)
        Me.labelVersion.TabIndex = 3
        Me.labelVersion.Text = "labelVersion"
        Me.labelVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelApplicationVersion
        '
        Me.labelApplicationVersion.Location = New System.Drawing.Point(138, 22)
        Me.labelApplicationVersion.Name = "labelApplicationVersion"
        Me.labelApplicationVersion.Size = New System.Drawing.Size(330, 19)
        Me.labelApplicationVersion.TabIndex = 1
        Me.labelApplicationVersion.Text = "labelApplicationVersion"
        Me.labelApplicationVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pictureBoxApplicationIcon
        '
        Me.pictureBoxApplicationIcon.Location = New System.Drawing.Point(35, 25)
        Me.pictureBoxApplicationIcon.Name = "pictureBoxApplicationIcon"
        Me.pictureBoxApplicationIcon.Size = New System.Drawing.Size(32, 32)
        Me.pictureBoxApplicationIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBoxApplicationIcon.TabIndex = 30
        Me.pictureBoxApplicationIcon.TabStop = False
        '
        'panelCopyright
        '
        Me.panelCopyright.BackColor = System.Drawing.SystemColors.Window
        Me.panelCopyright.Controls.Add(Me.richTextInfo)
        Me.panelCopyright.Location = New System.Drawing.Point(25, 75)
        Me.panelCopyright.Name = "panelCopyright"
        Me.panelCopyright.Size = New System.Drawing.Size(445, 185)
        Me.panelCopyright.TabIndex = 4
        '
        'richTextInfo
        '
        Me.richTextInfo.BackColor = System.Drawing.SystemColors.Window
        Me.richTextInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.richTextInfo.Location = New System.Drawing.Point(15, 15)
        Me.richTextInfo.Name = "richTextInfo"
        Me.richTextInfo.ReadOnly = True
        Me.richTextInfo.Size = New System.Drawing.Size(415, 155)
        Me.richTextInfo.TabIndex = 0
        Me.richTextInfo.TabStop = False
        Me.richTextInfo.Text = ""
        '
        'AboutDialog
        '
        Me.AcceptButton = Me.buttonOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(494, 347)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelCopyright)
        Me.Controls.Add(Me.linkLabelCopyright)
        Me.Controls.Add(Me.labelApplicationName)
        Me.Controls.Add(Me.labelCopyright)
        Me.Controls.Add(Me.buttonOk)
        Me.Controls.Add(Me.labelVersion)
        Me.Controls.Add(Me.labelApplicationVersion)
        Me.Controls.Add(Me.pictureBoxApplicationIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "AboutBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About Application"
        CType(Me.pictureBoxApplicationIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelCopyright.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents linkLabelCopyright As System.Windows.Forms.LinkLabel
    Private labelApplicationName As System.Windows.Forms.Label
    Private labelCopyright As System.Windows.Forms.Label
    Private WithEvents buttonOk As System.Windows.Forms.Button
    Private labelVersion As System.Windows.Forms.Label
    Private labelApplicationVersion As System.Windows.Forms.Label
    Private pictureBoxApplicationIcon As System.Windows.Forms.PictureBox
    Private panelCopyright As System.Windows.Forms.Panel
    Private WithEvents richTextInfo As System.Windows.Forms.RichTextBox

End Class
