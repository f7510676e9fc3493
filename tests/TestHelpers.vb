Imports System.Collections
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Shared by the Visual Basic test projects: answers modal forms, reads message boxes and waits.
''' </summary>
Friend Module TestHelpers

    ' Runs show; each modal form that opens meanwhile is handed to answer from a UI-thread timer.
    Public Sub Answer(ByVal show As Action, ByVal answer As Action(Of Form))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In New ArrayList(Application.OpenForms)
                                       If form.Modal AndAlso form.Visible Then answer(form)
                                   Next
                               End Sub
        timer.Start()
        Try
            show()
        Finally
            timer.Dispose()
        End Try
    End Sub

    ' The text of a message box as Mono's MessageBox form holds it.
    Public Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    Public Function Member(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(5)
        While Not condition() AndAlso Date.Now < deadline
            Thread.Sleep(10)
        End While
    End Sub

End Module
