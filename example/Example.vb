Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The library parts that the program does not reach, each used once: FileDialogs,
''' CountdownForm, RegistrationForm and SerialConnection.
''' </summary>
Module Example

    Sub Main()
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

End Module
