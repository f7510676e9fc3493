' Wraps the Windows Forms open and save file dialogs in shared functions that build a dialog and
' copy over only the non-empty title, starting folder, file name and filter. Each then shows the
' dialog modally and returns what the user picked. Every shorter overload passes Nothing as owner
' to its longer twin, which then calls ShowDialog without a parent window. When no filter is
' given, each dialog falls back to an all-files filter. Cancel yields an empty string from the
' single-file functions and Nothing from the multi-file one, and only the multi-file function
' catches exceptions, showing the message before returning.
Imports System.Windows.Forms

''' <summary>
''' 開啟檔案選擇視窗
''' </summary>
Public NotInheritable Class FileDialogs

    ''' <summary>
    ''' The private constructor blocks instances, since every member is shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' 顯示視窗選擇視窗
    ''' </summary>
    ''' <param name="pstrFormText">標題</param>
    ''' <param name="pstrInitialDirectory">開始目錄</param>
    ''' <param name="pstrFileName">檔案名稱</param>
    ''' <param name="pstrFilter">篩選</param>
    ''' <returns>選取的檔案全名</returns>
    Public Shared Function ShowOpenFileDialog(ByVal pstrFormText As String, ByVal pstrInitialDirectory As String, ByVal pstrFileName As String, ByVal pstrFilter As String) As String
        ' Passing Nothing as owner makes the overload below call ShowDialog with no parent window.
        Return FileDialogs.ShowOpenFileDialog(Nothing, pstrFormText, pstrInitialDirectory, pstrFileName, pstrFilter)
    End Function

    ''' <summary>
    ''' 顯示視窗選擇視窗
    ''' </summary>
    ''' <param name="pstrFormText">標題</param>
    ''' <param name="pstrInitialDirectory">開始目錄</param>
    ''' <param name="pstrFileName">檔案名稱</param>
    ''' <param name="pstrFilter">篩選</param>
    ''' <returns>選取的檔案全名</returns>
    Public Shared Function ShowOpenFileDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal pstrFormText As String, ByVal pstrInitialDirectory As String, _
                                       ByVal pstrFileName As String, ByVal pstrFilter As String) As String

        ' This stays empty unless the user presses OK, so callers test for an empty string, not
        ' Nothing, to detect a cancel.
        Dim resultFileName As String = String.Empty
        Dim objOfd As New System.Windows.Forms.OpenFileDialog

        '設定標題
        If (pstrFormText <> String.Empty) Then
            objOfd.Title = pstrFormText
        End If

        '設定開始目錄
        If (pstrInitialDirectory <> String.Empty) Then
            objOfd.InitialDirectory = pstrInitialDirectory
        End If

        '設定檔案名稱
        If (pstrFileName <> String.Empty) Then
            objOfd.FileName = pstrFileName
        End If

        '設定篩選
        If (pstrFilter <> String.Empty) Then
            objOfd.Filter = pstrFilter
        Else
            ' A filter is pairs of display text and pattern joined by a vertical bar, so "Text
            ' (*.txt)|*.txt|All (*.*)|*.*" would show two entries, while this fallback shows one.
            objOfd.Filter = "All files (*.*)|*.*"
        End If

        Dim dr As System.Windows.Forms.DialogResult
        ' With an owner, the dialog stays in front of that window; without one, ShowDialog uses
        ' the active window.
        If owner Is Nothing Then
            dr = objOfd.ShowDialog()
        Else
            dr = objOfd.ShowDialog(owner)
        End If

        ' Any result other than OK, such as Cancel, leaves resultFileName empty.
        If dr = DialogResult.OK Then
            resultFileName = objOfd.FileName
        End If

        Return resultFileName
    End Function

    ''' <summary>
    ''' 顯示視窗選擇視窗(多檔)
    ''' </summary>
    ''' <param name="pstrFormText">標題</param>
    ''' <param name="pstrInitialDirectory">開始目錄</param>
    ''' <param name="pstrFilter">篩選</param>
    ''' <returns>選取的檔案全名</returns>
    Public Shared Function ShowOpenMultipleFiles(ByVal pstrFormText As String, ByVal pstrInitialDirectory As String, ByVal pstrFilter As String) As String()
        Return FileDialogs.ShowOpenMultipleFiles(Nothing, pstrFormText, pstrInitialDirectory, pstrFilter)
    End Function

    ''' <summary>
    ''' 顯示視窗選擇視窗(多檔)
    ''' </summary>
    ''' <param name="pstrFormText">標題</param>
    ''' <param name="pstrInitialDirectory">開始目錄</param>
    ''' <param name="pstrFilter">篩選</param>
    ''' <returns>選取的檔案全名</returns>
    Public Shared Function ShowOpenMultipleFiles(ByVal owner As System.Windows.Forms.IWin32Window, ByVal pstrFormText As String, ByVal pstrInitialDirectory As String, ByVal pstrFilter As String) As String()

        ' This stays Nothing rather than an empty array on cancel or error, so callers must check
        ' for Nothing before reading Length.
        Dim resultFiles() As String = Nothing
        Dim objOfd As New System.Windows.Forms.OpenFileDialog

        '設定標題
        If (pstrFormText <> String.Empty) Then
            objOfd.Title = pstrFormText
        End If

        '設定開始目錄
        If (pstrInitialDirectory <> String.Empty) Then
            objOfd.InitialDirectory = pstrInitialDirectory
        End If

        '設定篩選
        If (pstrFilter <> String.Empty) Then
            objOfd.Filter = pstrFilter
        Else
            objOfd.Filter = "All files (*.*)|*.*"
        End If

        ' Multiselect makes FileNames hold every chosen path, so picking two files gives a
        ' two-element array of full paths.
        objOfd.Multiselect = True

        ' Exceptions raised while showing the dialog are shown to the user instead of reaching the
        ' caller, and resultFiles remains Nothing.
        Try
            Dim dr As System.Windows.Forms.DialogResult
            If owner Is Nothing Then
                dr = objOfd.ShowDialog()
            Else
                dr = objOfd.ShowDialog(owner)
            End If

            If dr = DialogResult.OK Then
                resultFiles = objOfd.FileNames
            End If

        Catch ex As Exception
            Dim msg As String = ex.Message & vbCrLf
            ' Only the message text is shown; the caller receives Nothing and cannot tell an error
            ' from a cancel.
            MessageBox.Show(msg, "開啟檔案選擇視窗", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return resultFiles
    End Function

    ''' <summary>
    ''' 儲存檔案視窗
    ''' </summary>
    ''' <param name="pstrFormText">標題</param>
    ''' <param name="pstrInitialDirectory">開始目錄</param>
    ''' <param name="pstrFileName">檔案名稱</param>
    ''' <param name="pstrFilter">篩選</param>
    ''' <returns>選取的檔案全名</returns>
    Public Shared Function ShowSaveFileDialog(ByVal pstrFormText As String, ByVal pstrInitialDirectory As String, ByVal pstrFileName As String, ByVal pstrFilter As String) As String
        Return FileDialogs.ShowSaveFileDialog(Nothing, pstrFormText, pstrInitialDirectory, pstrFileName, pstrFilter)
    End Function

    ''' <summary>
    ''' 儲存檔案視窗
    ''' </summary>
    ''' <param name="pstrFormText">標題</param>
    ''' <param name="pstrInitialDirectory">開始目錄</param>
    ''' <param name="pstrFileName">檔案名稱</param>
    ''' <param name="pstrFilter">篩選</param>
    ''' <returns>選取的檔案全名</returns>
    Public Shared Function ShowSaveFileDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal pstrFormText As String, ByVal pstrInitialDirectory As String, _
                                           ByVal pstrFileName As String, ByVal pstrFilter As String) As String
        ' This uses the same contract as the single-file open dialog: an empty string unless the
        ' user confirms.
        Dim resultFileName As String = String.Empty
        Dim objSfd As New System.Windows.Forms.SaveFileDialog
        '設定標題
        If (pstrFormText <> String.Empty) Then
            objSfd.Title = pstrFormText
        End If

        '設定開始目錄
        If (pstrInitialDirectory <> String.Empty) Then
            objSfd.InitialDirectory = pstrInitialDirectory
        End If

        '設定檔案名稱
        If (pstrFileName <> String.Empty) Then
            ' This pre-fills a suggested name that the user can still change before confirming.
            objSfd.FileName = pstrFileName
        End If

        '設定篩選
        If (pstrFilter <> String.Empty) Then
            objSfd.Filter = pstrFilter
        Else
            objSfd.Filter = "All files (*.*)|*.*"
        End If

        Dim dr As System.Windows.Forms.DialogResult
        If owner Is Nothing Then
            dr = objSfd.ShowDialog()
        Else
            dr = objSfd.ShowDialog(owner)
        End If

        ' OK only means the user confirmed a path; this function neither creates nor writes the
        ' file.
        If dr = DialogResult.OK Then
            resultFileName = objSfd.FileName
        End If

        Return resultFileName
    End Function
End Class
