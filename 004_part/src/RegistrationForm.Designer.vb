Partial Public NotInheritable Class RegistrationForm
    Inherits Form

    Private components As System.ComponentModel.IContainer = Nothing

    Private btnOk As Windows.Forms.Button
    Private WithEvents buttonRegister As System.Windows.Forms.Button
    Private tBoxRegCode As Windows.Forms.TextBox
    Private lbRegCode As Windows.Forms.Label
    Private lbTag As Windows.Forms.Label
    Private lbMachineCode As Windows.Forms.Label
    Private lbMachine As Windows.Forms.Label
    Private lbTerm As Windows.Forms.Label
    Private tblpRegister As Windows.Forms.TableLayoutPanel
    Private tblpMain As Windows.Forms.TableLayoutPanel
    Private tblpButton As Windows.Forms.TableLayoutPanel

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.btnOk = New Button
        Me.buttonRegister = New Button
        Me.tBoxRegCode = New TextBox
        Me.lbRegCode = New Label
        Me.lbTag = New Label
        Me.lbMachineCode = New Label
        Me.lbMachine = New Label
        Me.lbTerm = New Label
        Me.tblpRegister = New TableLayoutPanel
        Me.tblpMain = New TableLayoutPanel
        Me.tblpButton = New TableLayoutPanel
        Me.tblpRegister.SuspendLayout()
        Me.tblpMain.SuspendLayout()
        Me.tblpButton.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' btnOk 
        ' 
        Me.btnOk.AutoSize = True
        Me.btnOk.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.btnOk.DialogResult = DialogResult.Cancel
        Me.btnOk.Dock = DockStyle.Right
        Me.btnOk.Location = New Point(518, 15)
        Me.btnOk.Margin = New Padding(0, 15, 20, 15)
        Me.btnOk.MinimumSize = New Size(100, 25)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New Size(100, 25)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "退出"
        ' 
        ' buttonRegister 
        ' 
        Me.buttonRegister.AutoSize = True
        Me.buttonRegister.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.buttonRegister.DialogResult = DialogResult.OK
        Me.buttonRegister.Dock = DockStyle.Right
        Me.buttonRegister.Location = New Point(408, 15)
        Me.buttonRegister.Margin = New Padding(0, 15, 10, 15)
        Me.buttonRegister.MinimumSize = New Size(100, 25)
        Me.buttonRegister.Name = "buttonRegister"
        Me.buttonRegister.Size = New Size(100, 25)
        Me.buttonRegister.TabIndex = 0
        Me.buttonRegister.Text = "注册"
        ' 
        ' tBoxRegCode 
        ' 
        Me.tBoxRegCode.Dock = DockStyle.Fill
        Me.tBoxRegCode.Location = New Point(149, 53)
        Me.tBoxRegCode.MinimumSize = New Size(200, 0)
        Me.tBoxRegCode.Name = "tBoxRegCode"
        Me.tBoxRegCode.Size = New Size(452, 19)
        Me.tBoxRegCode.TabIndex = 5
        ' 
        ' lbRegCode 
        ' 
        Me.lbRegCode.AutoSize = True
        Me.lbRegCode.Dock = DockStyle.Right
        Me.lbRegCode.Location = New Point(3, 50)
        Me.lbRegCode.Name = "lbRegCode"
        Me.lbRegCode.Size = New Size(140, 31)
        Me.lbRegCode.TabIndex = 4
        Me.lbRegCode.Text = "输入注册码:"
        Me.lbRegCode.TextAlign = Drawing.ContentAlignment.MiddleRight
        ' 
        ' lbTag 
        ' 
        Me.lbTag.AutoSize = True
        Me.lbTag.Dock = DockStyle.Right
        Me.lbTag.Location = New Point(54, 25)
        Me.lbTag.Name = "lbTag"
        Me.lbTag.Size = New Size(89, 25)
        Me.lbTag.TabIndex = 2
        Me.lbTag.Text = "机  器  码:"
        Me.lbTag.TextAlign = Drawing.ContentAlignment.MiddleRight
        ' 
        ' lbMachineCode 
        ' 
        Me.lbMachineCode.AutoSize = True
        Me.lbMachineCode.Dock = DockStyle.Left
        Me.lbMachineCode.Location = New Point(149, 25)
        Me.lbMachineCode.Name = "lbMachineCode"
        Me.lbMachineCode.Size = New Size(40, 25)
        Me.lbMachineCode.TabIndex = 3
        Me.lbMachineCode.Text = "1234"
        Me.lbMachineCode.TextAlign = Drawing.ContentAlignment.MiddleLeft
        ' 
        ' lbMachine 
        ' 
        Me.lbMachine.AutoSize = True
        Me.lbMachine.Dock = DockStyle.Left
        Me.lbMachine.Location = New Point(149, 0)
        Me.lbMachine.Name = "lbMachine"
        Me.lbMachine.Size = New Size(40, 25)
        Me.lbMachine.TabIndex = 1
        Me.lbMachine.Text = "1234"
        Me.lbMachine.TextAlign = Drawing.ContentAlignment.MiddleLeft
        ' 
        ' lbTerm 
        ' 
        Me.lbTerm.AutoSize = True
        Me.lbTerm.Dock = DockStyle.Right
        Me.lbTerm.Location = New Point(84, 0)
        Me.lbTerm.Name = "lbTerm"
        Me.lbTerm.Size = New Size(59, 25)
        Me.lbTerm.TabIndex = 0
        Me.lbTerm.Text = "试用到:"
        Me.lbTerm.TextAlign = Drawing.ContentAlignment.MiddleRight
        ' 
        ' tblpRegister 
        ' 
        Me.tblpRegister.AutoSize = True
        Me.tblpRegister.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.tblpRegister.ColumnCount = 2
        Me.tblpRegister.ColumnStyles.Add(New ColumnStyle())
        Me.tblpRegister.ColumnStyles.Add(New ColumnStyle())
        Me.tblpRegister.Controls.Add(Me.lbTerm, 0, 0)
        Me.tblpRegister.Controls.Add(Me.tBoxRegCode, 1, 2)
        Me.tblpRegister.Controls.Add(Me.lbMachineCode, 1, 1)
        Me.tblpRegister.Controls.Add(Me.lbMachine, 1, 0)
        Me.tblpRegister.Controls.Add(Me.lbTag, 0, 1)
        Me.tblpRegister.Controls.Add(Me.lbRegCode, 0, 2)
        Me.tblpRegister.Dock = DockStyle.Fill
        Me.tblpRegister.Location = New Point(20, 15)
        Me.tblpRegister.Margin = New Padding(20, 15, 20, 15)
        Me.tblpRegister.Name = "tblpRegister"
        Me.tblpRegister.RowCount = 3
        Me.tblpRegister.RowStyles.Add(New RowStyle(SizeType.Absolute, 25.0!))
        Me.tblpRegister.RowStyles.Add(New RowStyle(SizeType.Absolute, 25.0!))
        Me.tblpRegister.RowStyles.Add(New RowStyle())
        Me.tblpRegister.Size = New Size(604, 81)
        Me.tblpRegister.TabIndex = 0
        ' 
        ' tblpMain 
        ' 
        Me.tblpMain.AutoSize = True
        Me.tblpMain.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.tblpMain.ColumnCount = 1
        Me.tblpMain.ColumnStyles.Add(New ColumnStyle())
        Me.tblpMain.Controls.Add(Me.tblpRegister, 0, 0)
        Me.tblpMain.Controls.Add(Me.tblpButton, 0, 1)
        Me.tblpMain.Dock = DockStyle.Fill
        Me.tblpMain.Location = New Point(0, 0)
        Me.tblpMain.Margin = New Padding(0)
        Me.tblpMain.Name = "tblpMain"
        Me.tblpMain.RowCount = 2
        Me.tblpMain.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        Me.tblpMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 60.0!))
        Me.tblpMain.Size = New Size(644, 171)
        Me.tblpMain.TabIndex = 0
        ' 
        ' tblpButton 
        ' 
        Me.tblpButton.AutoSize = True
        Me.tblpButton.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.tblpButton.BackColor = SystemColors.Control
        Me.tblpButton.ColumnCount = 3
        Me.tblpButton.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
        Me.tblpButton.ColumnStyles.Add(New ColumnStyle())
        Me.tblpButton.ColumnStyles.Add(New ColumnStyle())
        Me.tblpButton.Controls.Add(Me.buttonRegister, 1, 0)
        Me.tblpButton.Controls.Add(Me.btnOk, 2, 0)
        Me.tblpButton.Dock = DockStyle.Fill
        Me.tblpButton.Location = New Point(3, 114)
        Me.tblpButton.Name = "tblpButton"
        Me.tblpButton.RowCount = 1
        Me.tblpButton.RowStyles.Add(New RowStyle())
        Me.tblpButton.Size = New Size(638, 54)
        Me.tblpButton.TabIndex = 1
        ' 
        ' RegistrationForm 
        ' 
        Me.AcceptButton = buttonRegister
        Me.AutoScaleMode = AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.BackColor = SystemColors.Window
        Me.CancelButton = btnOk
        Me.ClientSize = New Size(644, 171)
        Me.ControlBox = False
        Me.Controls.Add(Me.tblpMain)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseForm"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "用户注册"
        Me.tblpRegister.ResumeLayout(False)
        Me.tblpRegister.PerformLayout()
        Me.tblpMain.ResumeLayout(False)
        Me.tblpMain.PerformLayout()
        Me.tblpButton.ResumeLayout(False)
        Me.tblpButton.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
