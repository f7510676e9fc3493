Imports System.Collections
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The library parts that the program does not reach, each used once: FileDialogs,
''' CountdownForm, RegistrationForm and SerialConnection. A dialog left open closes itself after
''' five seconds, as cancelled.
''' </summary>
Module Example

    Sub Main()
        CancelDialogsLeftOpen()

        Console.WriteLine("Open: " & FileDialogs.ShowOpenFileDialog("Open a file", "", "", ""))
        Dim several As String() = FileDialogs.ShowOpenMultipleFiles("Open files", "", "")
        Console.WriteLine("Open several: " & If(several Is Nothing, "(cancelled)", String.Join(", ", several)))
        Console.WriteLine("Save: " & FileDialogs.ShowSaveFileDialog("Save as", "", "example.txt", ""))

        Dim countdown As New CountdownForm("Countdown", 3, 3)
        countdown.AddFinishedHandler(Sub() Console.WriteLine("Countdown finished"))
        AddHandler countdown.FormClosed, Sub() Application.ExitThread()
        Application.Run()

        Dim registration As New RegistrationForm("Example", "Example maker", 16, Nothing, 30,
                                                 Path.Combine(Path.GetTempPath(), "example-licence.bin"), 0)
        registration.ShowDialog()
        Console.WriteLine("Registered: " & registration.IsRegistered() & ", first used: " & registration.GetInstallDate())

        Dim port As New SerialConnection()
        If port.OpenPort(1) Then
            port.WriteString("hello" & vbCrLf)
            Threading.Thread.Sleep(200)
            Console.Write("COM1 answered: " & port.ReadAvailableString())
            port.Close()
        Else
            Console.WriteLine("COM1 does not open")
        End If
    End Sub

    Private Sub CancelDialogsLeftOpen()
        Dim opened As New Hashtable()
        Dim timer As New Timer With {.Interval = 500}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In New ArrayList(Application.OpenForms)
                                       If form.Modal AndAlso Not opened.ContainsKey(form) Then opened(form) = Date.Now
                                       If form.Modal AndAlso Date.Now - CDate(opened(form)) > TimeSpan.FromSeconds(5) Then
                                           form.DialogResult = DialogResult.Cancel
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

End Module
