Partial Public NotInheritable Class CountdownForm

    Private FinishedHandler As EventHandler

    'Countdown timer (the form stays hidden until the remaining time reaches the show threshold)
    Private MyCloseTimer As System.Windows.Forms.Timer = New System.Windows.Forms.Timer

    Private _TimeNow As Integer
    Private _TimeShow As Integer

    Public Sub New(ByVal Message As String, ByVal TimeNow As Integer, ByVal TimeShow As Integer)

        MyBase.New()

        InitializeComponent()

        AddHandler MyCloseTimer.Tick, AddressOf CloseTimer_Tick

        Me.Text = Message
        _TimeNow = TimeNow
        _TimeShow = TimeShow
        ' Set up timer.
        MyCloseTimer.Interval = 1000
        MyCloseTimer.Enabled = True

    End Sub

    Public Function GetFormWidth() As Int32

        Return Me.Width

    End Function
    Public Sub SetFormWidth(ByVal Size As Int32)

        Me.Width = Size

    End Sub

    Public Function GetFormHeight() As Int32

        Return Me.Height

    End Function
    Public Sub SetFormHeight(ByVal Size As Int32)

        Me.Height = Size

    End Sub

    Public Function GetRemainingSeconds() As Int32

        Return _TimeNow

    End Function

    Public Function IsTimerRunning() As Boolean

        Return MyCloseTimer.Enabled

    End Function
    Public Sub SetTimerEnabled(ByVal _set As Boolean)

        MyCloseTimer.Enabled = _set

    End Sub

    Public Function GetLabelFont() As System.Drawing.Font

        Return _messagebox.Font

    End Function

    Public Sub SetLabelFont(ByVal _NewFont As System.Drawing.Font)

        _messagebox.Font = _NewFont

    End Sub

    Public Sub StartTimer()

        MyCloseTimer.Start()

    End Sub

    Public Sub StopTimer()

        MyCloseTimer.Stop()

    End Sub

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)>
    Public Sub AddFinishedHandler(ByVal handler As EventHandler)

        FinishedHandler = CType([Delegate].Combine(FinishedHandler, handler), EventHandler)

    End Sub

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)>
    Public Sub RemoveFinishedHandler(ByVal handler As EventHandler)

        FinishedHandler = CType([Delegate].Remove(FinishedHandler, handler), EventHandler)

    End Sub

    '	 Window timing elapsed event handler
    Private Sub CloseTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)

        _TimeNow = _TimeNow - 1

        Dim ts As New System.TimeSpan(0, 0, _TimeNow)

        _messagebox.Text = ts.Hours.ToString("00") + ":" + ts.Minutes.ToString("00") + ":" + ts.Seconds.ToString("00")

        Me.Update()

        If (_TimeNow <= _TimeShow) Then
            Me.Show()
        End If

        If (_TimeNow = 0) Then

            MyCloseTimer.Enabled = False
            MyCloseTimer.Stop()
            Me.Hide()

            Dim handler As EventHandler = FinishedHandler
            If handler IsNot Nothing Then
                handler.Invoke(Me, New EventArgs)
            End If
            Me.Close()

        End If

    End Sub

End Class
