Imports System.Runtime.InteropServices
Imports System.Reflection


'''<summary>
''' Creates a custom about box form
'''</summary>
Partial Public NotInheritable Class AboutDialog
    Inherits System.Windows.Forms.Form
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure ShellFileInfo
        Public IconHandle As IntPtr
        Public IconIndex As IntPtr
        Public Attributes As Int32
        <MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> _
        Public DisplayName As String
        <MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public TypeName As String
    End Structure

    Private Declare Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As ShellFileInfo, ByVal cbFileInfo As Integer, ByVal _
    uFlags As Integer) As IntPtr

    Private Const MAX_PATH As Integer = 260
    Private Const SHGFI_ICON As Integer = 256


#Region "Parameters"

    Private _assembly As Assembly
    Private _library As String = String.Empty
    Private _versionDisplayMode As VersionDisplayMode = VersionDisplayMode.MajorMinorBuildRevision
    Private _info As String = String.Empty
    Private _uri As String = String.Empty

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Constructor with assembly parameter
    ''' </summary>
    ''' <param name="assembly">The assembly to display in the dialog box</param>
    Public Sub New(ByVal assembly As System.Reflection.Assembly)

        ' This call is required by the Windows Form Designer.
        MyBase.New()

        ' Required for Windows Form Designer support
        InitializeComponent()

        '  Initialize private members
        _assembly = assembly

    End Sub


    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        MyBase.New()

        ' Required for Windows Form Designer support
        InitializeComponent()

        '  Initialize private members
        Me._assembly = System.Reflection.Assembly.GetExecutingAssembly()
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Specify the product name
    ''' </summary>
    Public Sub SetProductName(ByVal productName As String)
        Me._library = productName
    End Sub

    ''' <summary>
    ''' Sets the version report format
    ''' </summary>
    Public Sub SetVersionDisplayMode(ByVal mode As VersionDisplayMode)
        Me._versionDisplayMode = mode
    End Sub

    ''' <summary>
    ''' Sets the information to be displayed in the form
    ''' </summary>
    Public Sub SetInfoText(ByVal info As String)
        Me._info = info
    End Sub

    ''' <summary>
    ''' Sets the address opened by the copyright link
    ''' </summary>
    Public Sub SetLinkUrl(ByVal uri As String)
        Me._uri = uri
    End Sub

#End Region

#Region "Private Methods"
    '''<summary>
    ''' Sets the form values when the form is loaded
    '''</summary>
    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetDialogValues()
    End Sub

    '''<summary>
    ''' Sets the form icon and dialog values
    '''</summary>
    Private Sub SetDialogValues()
        'Initialize with form values

        If Not (Me.Owner Is Nothing) Then
            Me.Icon = Me.Owner.Icon
        End If

        Me.pictureBoxApplicationIcon.Image = GetFileIcon()

        'If the product name is not set by user, use the assembly product information
        If (Me._library <> String.Empty) Then
            Me.labelApplicationVersion.Text = Me._library
        Else
            Dim library As AssemblyProductAttribute = DirectCast(Attribute.GetCustomAttribute(Me._assembly, GetType(AssemblyProductAttribute)), AssemblyProductAttribute)
            Me.labelApplicationVersion.Text = library.Product
        End If

        Dim appVersion As Version
        appVersion = Me._assembly.GetName().Version

        Select Case Me._versionDisplayMode
            Case VersionDisplayMode.MajorMinor
                Me.labelVersion.Text = appVersion.Major.ToString() + "." + appVersion.Minor.ToString()
            Case VersionDisplayMode.MajorMinorBuild
                Me.labelVersion.Text = appVersion.Major.ToString() + "." + _
                                              appVersion.Minor.ToString() + "." + _
                                              appVersion.Build.ToString()
            Case VersionDisplayMode.MajorMinorBuildRevision
                Me.labelVersion.Text = appVersion.Major.ToString() + "." + _
                                              appVersion.Minor.ToString() + "." + _
                                              appVersion.Build.ToString() + "." + _
                                              appVersion.Revision.ToString()

        End Select

        Me.richTextInfo.Text = Me._info

        Dim assemblyCopyrightAttribute As AssemblyCopyrightAttribute
        assemblyCopyrightAttribute = DirectCast(Attribute.GetCustomAttribute(Me._assembly, GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)

        'If the assembly has no copyright information, use the assembly company information
        If (assemblyCopyrightAttribute.Copyright <> String.Empty) Then
            Me.linkLabelCopyright.Text = assemblyCopyrightAttribute.Copyright
        Else
            Dim assemblyCompanyAttribute As AssemblyCompanyAttribute
            assemblyCompanyAttribute = DirectCast(Attribute.GetCustomAttribute(Me._assembly, GetType(AssemblyCompanyAttribute)), AssemblyCompanyAttribute)
            Me.linkLabelCopyright.Text = assemblyCompanyAttribute.Company
        End If


    End Sub

    ''' <summary>
    ''' Open the clicked link in the user's default web browser
    ''' </summary>
    Private Sub richTextInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles richTextInfo.LinkClicked
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        System.Threading.Thread.Sleep(200)

        Try
            System.Diagnostics.Process.Start(e.LinkText)
        Catch
            System.Threading.Thread.Sleep(200)
        End Try

        Me.Cursor = Windows.Forms.Cursors.[Default]
    End Sub

    ''' <summary>
    ''' Open the link address in the user's default web browser
    ''' </summary>
    Private Sub linkLabelCopyright_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkLabelCopyright.LinkClicked
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        System.Threading.Thread.Sleep(200)

        Try
            If (Me._uri <> String.Empty) Then
                System.Diagnostics.Process.Start(Me._uri)
            End If
        Catch
            System.Threading.Thread.Sleep(200)
        End Try

        Me.Cursor = Windows.Forms.Cursors.[Default]
    End Sub

    '''<summary>
    ''' Close form
    '''</summary>
    Private Sub OnOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOk.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gets the file icon
    ''' </summary>
    Private Function GetFileIcon() As System.Drawing.Image
        Dim img As System.Drawing.Image
        Dim hImg As IntPtr
        Dim shinfo As New ShellFileInfo
        hImg = SHGetFileInfo(_assembly.Location, 0, shinfo, Marshal.SizeOf(shinfo), SHGFI_ICON)
        If hImg <> IntPtr.Zero Then
            img = System.Drawing.Icon.FromHandle(shinfo.IconHandle).ToBitmap
        Else
            img = System.Drawing.SystemIcons.Application.ToBitmap
        End If
        Return img
    End Function

#End Region


End Class
