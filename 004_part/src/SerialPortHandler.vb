Imports System.Runtime.InteropServices
Imports System.Text

Partial Public NotInheritable Class SerialPortHandler

    ' purge buffers flags
    Private Const PURGE_TXABORT As Int32 = &H1
    Private Const PURGE_RXABORT As Int32 = &H2
    Private Const PURGE_TXCLEAR As Int32 = &H4
    Private Const PURGE_RXCLEAR As Int32 = &H8

    ' modem status bits
    Private Const MS_CTS_ON As Int32 = &H10
    Private Const MS_DSR_ON As Int32 = &H20
    Private Const MS_RING_ON As Int32 = &H40
    Private Const MS_RLSD_ON As Int32 = &H80

    ' define some constants
    Private Const GENERIC_READ As UInt32 = &H80000000UI
    Private Const GENERIC_WRITE As UInt32 = &H40000000UI
    Private Const OPEN_EXISTING As Int32 = 3
    Private Const INVALID_HANDLE_VALUE As Int32 = -1

    ' device control block
    <StructLayoutAttribute(LayoutKind.Sequential)>
    Private Structure DeviceControlBlock
        Public DcbLength As Int32
        Public BaudRate As Int32
        Public Flags As Int32
        Public Reserved1 As Short
        Public XonLimit As Short
        Public XoffLimit As Short
        Public ByteSize As Byte
        Public Parity As Byte
        Public StopBits As Byte
        Public XonChar As Char
        Public XoffChar As Char
        Public ErrorChar As Char
        Public EofChar As Char
        Public EvtChar As Char
        Public Reserved2 As Short
    End Structure

    ' structures for timeouts
    <StructLayoutAttribute(LayoutKind.Sequential)>
    Private Structure CommTimeouts
        Public ReadIntervalTimeout As Int32
        Public ReadTotalTimeoutMultiplier As Int32
        Public ReadTotalTimeoutConstant As Int32
        Public WriteTotalTimeoutMultiplier As Int32
        Public WriteTotalTimeoutConstant As Int32
    End Structure

    ' structures for communication status
    <StructLayoutAttribute(LayoutKind.Sequential)>
    Private Structure CommStatus
        Public Flags As Int32
        Public InputQueueLength As Int32
        Public OutputQueueLength As Int32
    End Structure

    ' Windows API functions
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi)>
    Private Shared Function CreateFile(lpFileName As String, dwDesiredAccess As UInt32, dwShareMode As Int32, lpSecurityAttributes As Int32, dwCreationDisposition As Int32, dwFlagsAndAttributes As Int32, hTemplateFile As IntPtr) As IntPtr
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function CloseHandle(hObject As IntPtr) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function GetCommState(hFile As IntPtr, ByRef lpDCB As DeviceControlBlock) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function SetCommState(hFile As IntPtr, ByRef lpDCB As DeviceControlBlock) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function GetCommTimeouts(hFile As IntPtr, ByRef lpCommTimeouts As CommTimeouts) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function SetCommTimeouts(hFile As IntPtr, ByRef lpCommTimeouts As CommTimeouts) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function PurgeComm(hFile As IntPtr, dwFlags As Int32) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function ClearCommError(hFile As IntPtr, ByRef lpErrors As Int32, ByRef lpStat As CommStatus) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function SetupComm(hFile As IntPtr, dwInQueue As Int32, dwOutQueue As Int32) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function EscapeCommFunction(hFile As IntPtr, dwFunc As Int32) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function GetCommModemStatus(hFile As IntPtr, ByRef lpModemStat As Int32) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function ReadFile(hFile As IntPtr, lpBuffer As Byte(), nNumberOfBytesToRead As Int32, ByRef lpNumberOfBytesRead As Int32, lpOverlapped As Int32) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function WriteFile(hFile As IntPtr, lpBuffer As Byte(), nNumberOfBytesToWrite As Int32, ByRef lpNumberOfBytesWritten As Int32, lpOverlapped As Int32) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function SetCommBreak(hFile As IntPtr) As Int32
    End Function

    <DllImport("kernel32.dll")>
    Private Shared Function ClearCommBreak(hFile As IntPtr) As Int32
    End Function

    ' variables
    Dim port As Int32 ' serial port, e.g. '1' for COM1
    Dim dcb As DeviceControlBlock ' dcb
    Dim hPort As IntPtr ' hPort
    Dim cto As CommTimeouts
    Dim dTRT As Int32 ' read timout
    Dim dReadBuf As Int32 ' read buffer size
    Dim dWriteBuf As Int32 ' write buffer size
    Dim cs As CommStatus ' communication status structure

    Dim fRTS As Boolean ' flag marking RTS state
    Dim fDTR As Boolean ' flag marking DTR state

    Public Sub New()
        port = 1
        dTRT = 1000
        dWriteBuf = 1024 * 100
        dReadBuf = 1024 * 100
        '
        dcb.DcbLength = Marshal.SizeOf(GetType(DeviceControlBlock))
        dcb.BaudRate = 9600
        Me.SetMode(ControlLine.Binary, 1)
        Me.SetMode(ControlLine.DtrControl, 1)
        Me.SetMode(ControlLine.RtsControl, 1)

        dcb.Reserved1 = 0
        dcb.XonLimit = 1024
        dcb.XoffLimit = 1024
        dcb.ByteSize = 8
        dcb.Parity = 0
        dcb.StopBits = 0
        dcb.XonChar = ChrW(&H11)
        dcb.XoffChar = ChrW(&H13)
    End Sub
    '
    '
    Public Function PortNumber() As Int32
        Return Me.port
    End Function

    Public Sub PortNumber(value As Int32)
        Me.port = value
    End Sub

    Public Function BaudRate() As Int32
        Return Me.dcb.BaudRate
    End Function

    Public Sub BaudRate(value As Int32)
        Me.dcb.BaudRate = value
    End Sub

    Public Function OutputBufferSize() As Int32
        Return Me.dWriteBuf
    End Function

    Public Sub OutputBufferSize(value As Int32)
        Me.dWriteBuf = value
    End Sub

    Public Function InputBufferSize() As Int32
        Return Me.dReadBuf
    End Function

    Public Sub InputBufferSize(value As Int32)
        Me.dReadBuf = value
    End Sub
    '
    Public Function OutputQueueLength() As Int32
        Dim dummy As Int32 = 0
        If ClearCommError(Me.hPort, dummy, Me.cs) = 0 Then
            Return -1
        End If
        Return cs.OutputQueueLength
    End Function

    Public Function InputQueueLength() As Int32
        Dim dummy As Int32 = 0
        If ClearCommError(Me.hPort, dummy, Me.cs) = 0 Then
            Return -1
        End If
        Return cs.InputQueueLength
    End Function

    Public Function Parity() As ParityMode
        Return CType(Me.dcb.Parity, ParityMode)
    End Function

    Public Sub Parity(value As ParityMode)
        Me.dcb.Parity = CType(value, Byte)
        If value = ParityMode.None Then
            Me.SetMode(ControlLine.Parity, 0)
        Else
            Me.SetMode(ControlLine.Parity, 1)
        End If
    End Sub

    Public Function DataBits() As DataBitCount
        Return CType(Me.dcb.ByteSize, DataBitCount)
    End Function

    Public Sub DataBits(value As DataBitCount)
        Me.dcb.ByteSize = CType(value, Byte)
    End Sub

    Public Function StopBits() As StopBitCount
        Return CType(Me.dcb.StopBits, StopBitCount)
    End Function

    Public Sub StopBits(value As StopBitCount)
        Me.dcb.StopBits = CType(value, Byte)
    End Sub

    Public Function FlowControl() As FlowControlMode
        Dim mode As Byte
        If (dcb.Flags And &H300) <> 0 Then
            mode = 1
        ElseIf (dcb.Flags And &H2000) <> 0 Then
            mode = 2
        ElseIf (dcb.Flags And &H20) <> 0 Then
            mode = 3
        Else
            mode = 0
        End If
        Return CType(mode, FlowControlMode)
    End Function

    Public Sub FlowControl(value As FlowControlMode)
        dcb.Flags = dcb.Flags And &HCC83 'Clear All Flags
        Select Case value
            Case FlowControlMode.None
                dcb.Flags = dcb.Flags Or &H1010 'Set Flags
            Case FlowControlMode.XonXoff
                dcb.Flags = dcb.Flags Or &H1310 'Set Flags
            Case FlowControlMode.RtsCts
                dcb.Flags = dcb.Flags Or &H2014 'Set Flags
            Case FlowControlMode.DtrDsr
                dcb.Flags = dcb.Flags Or &H1068 'Set Flags
        End Select
    End Sub

    Public Function ReadTimeout() As Int32
        Return Me.dTRT
    End Function

    Public Sub ReadTimeout(value As Int32)
        Me.dTRT = value
    End Sub

    Public Function IsCarrierDetected() As Boolean
        Dim dw As Int32 = 0
        Dim ret As Int32 = GetCommModemStatus(Me.hPort, dw)
        If ret <> 0 Then
            If (dw And MS_RLSD_ON) <> 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function DtrEnabled() As Boolean
        Return Me.fDTR
    End Function

    Public Sub DtrEnabled(value As Boolean)
        Dim t As Integer
        If value Then
            t = 5
        Else
            t = 6
        End If
        Dim ret As Int32 = EscapeCommFunction(Me.hPort, t)
        If ret <> 0 Then
            If t = 5 Then
                Me.fDTR = True
            Else
                Me.fDTR = False
            End If
        End If
    End Sub

    Public Function IsDsrSignaled() As Boolean
        Dim dw As Int32 = 0
        Dim ret As Int32 = GetCommModemStatus(Me.hPort, dw)
        If ret <> 0 Then
            If (dw And MS_DSR_ON) <> 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function RtsEnabled() As Boolean
        Return Me.fRTS
    End Function

    Public Sub RtsEnabled(value As Boolean)
        Dim t As Int32
        If value Then
            t = 3
        Else
            t = 4
        End If
        Dim ret As Int32 = EscapeCommFunction(Me.hPort, t)
        If ret <> 0 Then
            If t = 3 Then
                Me.fRTS = True
            Else
                Me.fRTS = False
            End If
        End If
    End Sub

    Public Function IsCtsSignaled() As Boolean
        Dim dw As Int32 = 0
        Dim ret As Int32 = GetCommModemStatus(Me.hPort, dw)
        If ret <> 0 Then
            If (dw And MS_CTS_ON) <> 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function IsRingSignaled() As Boolean
        Dim dw As Int32 = 0
        Dim ret As Int32 = GetCommModemStatus(Me.hPort, dw)
        If ret <> 0 Then
            If (dw And MS_RING_ON) <> 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Sub SetBreakState(value As Boolean)
        If value Then
            SetCommBreak(Me.hPort)
        Else
            ClearCommBreak(Me.hPort)
        End If
    End Sub

    ' member functions
    '
    Public Function Open() As Boolean
        If port <= 0 Then
            Return False
        End If
        Dim sPort As String = "COM" & port.ToString()
        Me.hPort = CreateFile(sPort, GENERIC_READ Or GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, IntPtr.Zero)
        If Me.hPort.ToInt32() = INVALID_HANDLE_VALUE Then
            Return False
        End If
        Dim aryRet As Int32() = New Int32(3) {}
        aryRet(0) = SetCommState(Me.hPort, Me.dcb)
        aryRet(1) = SetupComm(Me.hPort, Me.dReadBuf, Me.dWriteBuf)
        aryRet(2) = PurgeComm(Me.hPort, PURGE_TXABORT Or PURGE_RXABORT Or PURGE_TXCLEAR Or PURGE_RXCLEAR)
        Me.cto.ReadIntervalTimeout = Me.dTRT
        Me.cto.ReadTotalTimeoutMultiplier = 10
        Me.cto.ReadTotalTimeoutConstant = Me.dTRT
        Me.cto.WriteTotalTimeoutMultiplier = 10
        Me.cto.WriteTotalTimeoutConstant = Me.dTRT
        aryRet(3) = SetCommTimeouts(Me.hPort, Me.cto)
        For i As Int32 = 0 To 3
            If aryRet(i) = 0 Then
                Me.Close()
                Return False
            End If
        Next i
        Return True
    End Function

    Public Function Open(value As Byte) As Boolean
        Me.port = value
        Return Me.Open()
    End Function

    Public Function Close() As Boolean
        Dim ret As Int32 = CloseHandle(Me.hPort)
        If ret <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Write(data As Byte()) As Boolean
        Dim bytesToWrite As Int32 = data.Length
        Dim bytesReturned As Int32 = 0
        Dim ret As Int32 = WriteFile(Me.hPort, data, bytesToWrite, bytesReturned, 0)
        If ret <> 0 AndAlso bytesToWrite = bytesReturned Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Write(sChar As String) As Boolean
        Dim aryTemp As Byte() = Encoding.ASCII.GetBytes(sChar)
        Return Me.Write(aryTemp)
    End Function

    Public Function ReadAvailable() As Byte()
        Dim dummy As Int32 = 0
        Dim ret As Int32 = ClearCommError(Me.hPort, dummy, Me.cs)
        If ret = 0 Then
            Return Nothing
        Else
            Return Me.ReadBytes(cs.InputQueueLength)
        End If
    End Function

    Public Function ReadBytes(bytesToRead As Int32) As Byte()
        Dim bytesReturned As Int32 = 0
        If bytesToRead <= 0 Then
            Return Nothing
        End If
        Dim toRead As Byte() = New Byte(bytesToRead - 1) {}
        Dim ret As Int32 = ReadFile(Me.hPort, toRead, bytesToRead, bytesReturned, 0)
        If ret <> 0 AndAlso bytesToRead = bytesReturned Then
            Return toRead
        Else
            Return Nothing
        End If
    End Function

    Public Function ReadAvailableString() As String
        Dim bytes As Byte() = Me.ReadAvailable()
        If bytes IsNot Nothing Then
            Return Encoding.ASCII.GetString(bytes)
        Else
            Return Nothing
        End If
    End Function

    Public Function ReadString(bytesToRead As Int32) As String
        Dim bytes As Byte() = Me.ReadBytes(bytesToRead)
        If bytes IsNot Nothing Then
            Return Encoding.ASCII.GetString(bytes)
        Else
            Return Nothing
        End If
    End Function

    Public Function ClearOutputBuffer() As Boolean
        Dim ret As Int32 = PurgeComm(Me.hPort, PURGE_TXCLEAR)
        If ret <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ClearInputBuffer() As Boolean
        Dim ret As Int32 = PurgeComm(Me.hPort, PURGE_RXCLEAR)
        If ret <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetMode(line As ControlLine, value As Int32)
        Dim mask As Int32 = CType(line, Int32) * 2
        If mask = 0 Then
            mask = 1
        End If
        Dim fieldMask As Int32 = mask + mask * 2

        Select Case line
            Case ControlLine.DtrControl, ControlLine.RtsControl
                Me.dcb.Flags = Me.dcb.Flags And Not fieldMask

                Select Case value
                    Case 1
                        Me.dcb.Flags = Me.dcb.Flags Or mask
                    Case 2
                        Me.dcb.Flags = Me.dcb.Flags Or mask * 2
                    Case 3
                        Me.dcb.Flags = Me.dcb.Flags Or fieldMask
                    Case Else
                End Select
            Case Else
                If value = 0 Then
                    Me.dcb.Flags = Me.dcb.Flags And Not mask
                Else
                    Me.dcb.Flags = Me.dcb.Flags Or mask
                End If
        End Select
    End Sub

End Class
'"Int32" corresponds to C integer type
'"UInt32" corresponds to C unsigned long type
'"Byte" corresponds to C character type
'"IntPtr" corresponds to HANDLE (PVOID)
'"String" corresponds to LPCTSTR (char*, LPTSTR)
