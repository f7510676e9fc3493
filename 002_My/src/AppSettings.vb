Public NotInheritable Class AppSettings

#Region "Version Information"

    Public Shared HelpTextPrimary As String = "Version"
    Public Shared HelpTextSecondary As String = "Library"
    Public Shared HelpTextTertiary As String = "Version"
    Public Shared HelpTextQuaternary As String = "Date"
    Public Shared Suffix As String = String.Empty

    Public Shared PrimaryLimit As Integer = 16
    Public Shared SecondaryLimit As Integer = 15
    Public Shared TimeoutSeconds As Integer = 900
    Public Shared RetryDelaySeconds As Integer = 300

    Public Shared UserNotes As String = String.Empty
    Public Shared Footnote As String = String.Empty
    Public Shared Remarks As String = String.Empty

    Public Shared IsEnabled As Boolean = True
#End Region

    Private Sub New()
    End Sub
End Class
