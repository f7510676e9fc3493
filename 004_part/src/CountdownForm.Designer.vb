Partial Public NotInheritable Class CountdownForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer = Nothing

    Private _messagebox As System.Windows.Forms.Label

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not Me.components Is Nothing Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()

        _messagebox = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        '_messagebox
        '
        _messagebox.Dock = System.Windows.Forms.DockStyle.Fill
        _messagebox.Font = New System.Drawing.Font("Times New Roman", 20, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        _messagebox.Location = New System.Drawing.Point(0, 0)
        _messagebox.Name = "_messagebox"
        _messagebox.Size = New System.Drawing.Size(294, 91)
        _messagebox.TabIndex = 0
        _messagebox.Text = "waiting..."
        _messagebox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CountdownForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(294, 91)
        Me.ControlBox = False
        Me.Controls.Add(_messagebox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CTimeoutReset"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Waiting..."
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
