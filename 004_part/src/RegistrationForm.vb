Imports System.IO
Imports System.Text

Public NotInheritable Class RegistrationForm
    Inherits Form

    Private m_strProductName As String      '产品名称
    Private m_strCompanyName As String      '公司名称

    Private m_dtTermOfUse As Date = Date.MinValue   '首次使用日期
    Private m_iTermDays As Integer          '试用期限
    Private m_iCodesType As Integer         '序列号位数

    Private m_strLicensePath As String      '注册文件存放路径
    Private m_iLicenseOffset As Integer     '注册文件偏移量

    Private m_strCodes As String            '序列号
    Private m_strPlainCodes As String       '序列号（无分隔符）
    Private m_strRegCodes As String         '注册码
    Private m_bRegistered As Boolean        '是否已注册标志

    Public Sub New(ByVal strProductName As String, ByVal strCompanyName As String, ByVal iCodesType As Integer,
                   ByVal dtFirstUseTime As Date, ByVal iTermDays As Integer, ByVal strLicensePath As String,
                   ByVal iLicenseOffset As Integer)

        MyBase.New()

        Me.InitializeComponent()
        Me.Font = SystemFonts.MessageBoxFont

        Me.tblpButton.Margin = New Padding(0)

        Me.m_strProductName = strProductName
        Me.m_strCompanyName = strCompanyName
        Me.m_dtTermOfUse = dtFirstUseTime
        Me.m_iTermDays = iTermDays
        Me.m_iCodesType = iCodesType
        Me.m_strLicensePath = strLicensePath
        Me.m_iLicenseOffset = iLicenseOffset

        Me.lbMachine.Text = Me.m_strProductName

        Me.m_strRegCodes = Me.m_strCompanyName.Replace("-", String.Empty).ToLower()

        Dim iRegCodesLen As Integer = BitConverter.GetBytes(strCompanyName.GetHashCode()).Length
        If (256 - iRegCodesLen < Me.m_iLicenseOffset) Then
            Throw New Exception()
        End If

        Me.InitSystemFile()
        Me.InitCodesType()

        Dim iRegCodesItemp As Integer = Me.GetRegCodesSign()
        If (iRegCodesItemp = Me.m_strRegCodes.GetHashCode()) Then
            Me.m_bRegistered = True
        End If

        Me.InitSystemFileAttributes()
    End Sub

    Public Function IsRegistered() As Boolean
        Return Me.m_bRegistered
    End Function

    Public Function GetInstallDate() As Date
        Return Me.m_dtTermOfUse
    End Function

    Private Sub LicenseForm_Load(ByVal sender As Object, ByVal ebs As EventArgs) Handles MyBase.Load
        If Not (Me.Owner Is Nothing) Then
            Me.Icon = Me.Owner.Icon
        End If
    End Sub

    Private Sub LicenseForm_Closing(ByVal sender As Object, ByVal ces As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.InitSystemFileAttributes()
    End Sub

    Private Sub btnRegister_Click(ByVal sender As Object, ByVal ebs As EventArgs) Handles buttonRegister.Click
        Dim dateTemp As Date = Me.m_dtTermOfUse.AddDays(Me.m_iTermDays)

        Dim strRegCodes As String
        strRegCodes = Me.tBoxRegCode.Text.Trim().Replace("-", String.Empty).ToLower()

        If (strRegCodes = Me.m_strRegCodes) Then
            Me.UpdateRegCodesSign()
            Me.m_bRegistered = True
            Return
        End If
        If (strRegCodes = Me.m_strPlainCodes) Then
            If (dateTemp < Date.Now) Then
                Dim strMessage As String = "试用时间已到期，请注册"
                MessageBox.Show(strMessage, "提示", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Me.DialogResult = DialogResult.None
                Me.tBoxRegCode.Focus()
            Else
                Dim iTermDay As Integer = dateTemp.Subtract(Date.Now).Days + 1
                Dim strMessage As String = "您现在还有" & iTermDay.ToString() & "天可以试用"
                MessageBox.Show(strMessage, "提示", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            Return
        End If

        Dim sBdr As String = "您的产品序列号有问题"
        MessageBox.Show(sBdr, "提示", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Me.DialogResult = DialogResult.None
        Me.tBoxRegCode.Focus()
    End Sub

    Private Sub InitSystemFile()
        Me.RecordProductName()

        Me.RecordFirstUseDate(Date.Now, False)
        Dim dt As Date = Me.GetFirstUseDate()

        If (Date.Now < dt) Then
            dt = Date.Now
            Me.RecordFirstUseDate(dt, True)
        End If
        Me.GetFirstUseDate(dt, False)
        If (Me.m_dtTermOfUse < dt) Then
            dt = Me.m_dtTermOfUse
            Me.RecordFirstUseDate(dt, True)
        End If
        If (dt < Me.m_dtTermOfUse) Then
            Me.m_dtTermOfUse = dt
            Me.GetFirstUseDate(Me.m_dtTermOfUse, True)
        End If
    End Sub

    Private Sub RecordProductName()
        Try
            Dim fs As New FileStream(Me.m_strLicensePath, FileMode.OpenOrCreate, FileAccess.Write)
            Dim bytes As Byte() = Encoding.ASCII.GetBytes(Application.ProductName)
            fs.Position = 0
            fs.Write(bytes, 0, bytes.Length)
            fs.Close()
        Catch
        End Try
    End Sub

    Private Sub RecordFirstUseDate(ByVal dateTemp As Date, ByVal cover As Boolean)
        Dim dtOld As Date = Me.GetFirstUseDate()

        Try
            If (dtOld.Equals(Nothing) OrElse cover) Then
                Dim fs As New FileStream(Me.m_strLicensePath, FileMode.OpenOrCreate)
                Dim bytes As Byte() = BitConverter.GetBytes(dateTemp.Ticks)
                fs.Position = 256
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()
            End If
        Catch
        End Try
    End Sub

    Private Function GetFirstUseDate() As Date
        Dim dateTemp As Date

        Try
            If (File.Exists(Me.m_strLicensePath)) Then
                Dim fs As New FileStream(Me.m_strLicensePath, FileMode.Open)
                If (fs.Length = 0) Then
                    Return CType(Nothing, Date)
                End If

                Dim bytes As Byte() = New Byte(7) {}
                fs.Position = 256
                fs.Read(bytes, 0, bytes.Length)
                fs.Close()

                Dim ticks As Long = BitConverter.ToInt64(bytes, 0)
                dateTemp = New Date(ticks)
            End If
        Catch
        End Try

        Return dateTemp
    End Function

    Private Sub GetFirstUseDate(ByVal dateTemp As Date, ByVal cover As Boolean)
        If (Me.m_dtTermOfUse.Equals(Nothing) OrElse cover) Then
            Me.m_dtTermOfUse = dateTemp
        End If
    End Sub

    Private Sub UpdateRegCodesSign()
        Try
            Dim fs As New FileStream(Me.m_strLicensePath, FileMode.OpenOrCreate, FileAccess.Write)

            Dim RegCodesItemp As Integer = Me.m_strRegCodes.GetHashCode()
            Dim bytes As Byte() = BitConverter.GetBytes(RegCodesItemp)
            fs.Position = 512 + Me.m_iLicenseOffset
            fs.Write(bytes, 0, bytes.Length)

            fs.Close()
        Catch
        End Try
    End Sub

    Private Function GetRegCodesSign() As Integer
        Dim iRegCodesItemp As Integer = 0

        Try
            If (File.Exists(Me.m_strLicensePath)) Then
                Dim fs As New FileStream(Me.m_strLicensePath, FileMode.Open)
                If (fs.Length <> 0) Then
                    Dim bytes As Byte() = New Byte(3) {}
                    fs.Position = 512 + Me.m_iLicenseOffset
                    fs.Read(bytes, 0, bytes.Length)
                    fs.Close()

                    iRegCodesItemp = BitConverter.ToInt32(bytes, 0)
                End If
            End If
        Catch
        End Try

        Return iRegCodesItemp
    End Function

    Private Sub InitCodesType()
        Dim strCodes As String = String.Empty
        Dim rand As New Random()
        Dim iStart As Integer = 0

        For i As Integer = iStart To Me.m_iCodesType - 1
            If (i <> 0 AndAlso i Mod 4 = 0) Then
                strCodes &= "-"
            End If

            Dim iCodes As Integer = rand.Next(0, 100)
            Dim strTemp As String = iCodes.ToString()
            strTemp = strTemp.Substring(strTemp.Length - 1)

            strCodes &= strTemp
        Next i

        Me.m_strCodes = strCodes
        Me.m_strPlainCodes = strCodes.Replace("-", String.Empty)
        Me.lbMachineCode.Text = m_strCodes
    End Sub

    Private Sub InitSystemFileAttributes()
        Dim fi As New FileInfo(Application.ExecutablePath)
        Dim fiLicense As New FileInfo(Me.m_strLicensePath)

        fiLicense.Attributes = FileAttributes.Hidden
        fiLicense.CreationTime = fi.LastWriteTime
        fiLicense.LastWriteTime = fi.LastWriteTime
        fiLicense.LastAccessTime = fi.LastWriteTime
    End Sub

End Class
