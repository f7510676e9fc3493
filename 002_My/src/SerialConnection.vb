Imports System.Runtime.InteropServices


'''<summary>
''' Class for communication via RS-232 standard port
'''</summary>
Public NotInheritable Class SerialConnection

#Region "Imported Variables"
    Private NotInheritable Class COMMAND_HANDLE
        Public Const GENERIC_READ As UInt32 = &H80000000UI
        Public Const GENERIC_WRITE As UInt32 = &H40000000
        Public Const OPEN_EXISTING As Integer = 3
        Public Const INVALID_HANDLE_VALUE As Integer = -1
    End Class 'COMMAND_HANDLE

    Private NotInheritable Class PURGE_FLAGS
        Public Const PURGE_TXABORT As Integer = &H1    ' Terminate outstanding write operations. 
        Public Const PURGE_RXABORT As Integer = &H2    ' Terminate outstanding read operations. 
        Public Const PURGE_TXCLEAR As Integer = &H4    ' Clear the output buffer if there is one. 
        Public Const PURGE_RXCLEAR As Integer = &H8    ' Clear the input buffer if there is one. 
    End Class 'PURGE_FLAGS

    Private Enum ControlLine
        Binary = 0
        DtrControl = 8
        RtsControl = 2048
    End Enum 'ControlLine

#End Region

#Region "Class Data"

    Private _port As Integer = 1     ' Note: the port number is 1-based as in COM1, COM2, etc. (for WIN32-API calls)

    Private _dcbCommPort As DeviceControlBlock
    Private _ptoCommTimeOuts As CommTimeouts
    Private _commStatus As CommStatus

    Private _portHandle As IntPtr

    Private _transmitQSize As Integer = 1024 * 100
    Private _receiveQSize As Integer = 1024 * 100

    Private _pollTimeout As Integer = 1000


#End Region

#Region "Imported Structures"

    Private Structure DeviceControlBlock
        Public Length As Int32
        Public BaudRate As Int32
        Public Flags As Int32
        Public Reserved As Int16 ' place holder for future use
        Public XonLimit As Int16
        Public XoffLimit As Int16
        Public ByteSize As Byte ' data size, 4-8
        Public Parity As Byte ' 0 - None, 1 - Odd, 2 - Even, 3 - Mark, 4 - Space 
        Public StopBits As Byte ' 0, 1, 2 = 1, 1.5, 2 
        Public XonCharacter As Char
        Public XoffCharacter As Char
        Public ErrorCharacter As Char
        Public EndOfFileCharacter As Char
        Public EventCharacter As Char
        Public Reserved2 As Int16
    End Structure 'DeviceControlBlock

    Private Structure CommTimeouts
        Public ReadIntervalTimeout As Integer
        Public ReadTotalTimeoutMultiplier As Integer
        Public ReadTotalTimeoutConstant As Integer
        Public WriteTotalTimeoutMultiplier As Integer
        Public WriteTotalTimeoutConstant As Integer
    End Structure 'CommTimeouts   

    Private Structure CommStatus
        Public Status As Int32
        Public InputCount As Int32
        Public OutputCount As Int32
    End Structure 'CommStatus

#End Region

#Region "DllImport Functions"

    ' Used to Open the COMM port, configure the PC's serial hardware and for CloseHandle()
    Private Declare Ansi Function CreateFile Lib "kernel32.dll" (ByVal lpFileName As String, ByVal dwDesiredAccess As UInteger, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As IntPtr) As IntPtr

    ' To close the serial port when WIN32 comm program ends.
    Private Declare Function CloseHandle Lib "kernel32.dll" (ByVal pHandle As IntPtr) As Integer

    ' Calls related to reading and writing port parameters.
    Private Declare Function GetCommState Lib "kernel32.dll" (ByVal pHandle As IntPtr, ByRef lpDCB As DeviceControlBlock) As Integer

    Private Declare Function SetCommState Lib "kernel32.dll" (ByVal pHandle As IntPtr, ByRef lpDCB As DeviceControlBlock) As Integer

    ' Calls for reading and writing port timeout parameters.
    Private Declare Function GetCommTimeouts Lib "kernel32.dll" (ByVal pHandle As IntPtr, ByRef lpCommTimeouts As CommTimeouts) As Integer

    Private Declare Function SetCommTimeouts Lib "kernel32.dll" (ByVal pHandle As IntPtr, ByRef lpCommTimeouts As CommTimeouts) As Integer

    ' Call used for resetting buffers.
    Private Declare Function PurgeComm Lib "kernel32.dll" (ByVal pHandle As IntPtr, ByVal dwFlags As Integer) As Integer

    ' Calls related to reading and writing.
    Private Declare Function ClearCommError Lib "kernel32.dll" (ByVal pHandle As IntPtr, ByRef lpErrors As Integer, ByRef lpStats As CommStatus) As Integer

    ' Function which sets aside the desired buffer sizes. 
    ' If the function succeeds, the return value is nonzero.
    ' If the function fails, the return value is zero. 
    Private Declare Function SetupComm Lib "kernel32.dll" (ByVal pHandle As IntPtr, ByVal dwInQueue As Integer, ByVal dwOutQueue As Integer) As Integer

    ' Calls related to extended control over the hardware, only used for extended protocols.
    Private Declare Function EscapeCommFunction Lib "kernel32.dll" (ByVal pHandle As IntPtr, ByVal dwFunc As Integer) As Integer

    ' Call used for reading the status of various modem lines (CTS, RLSD, etc.)
    Private Declare Function GetCommModemStatus Lib "kernel32.dll" (ByVal pHandle As IntPtr, ByRef lpModemStat As Integer) As Integer

    ' read from the Windows COMM Port
    Private Declare Function ReadFile Lib "kernel32.dll" (ByVal Handle As IntPtr, ByVal Bytes() As Byte, ByVal nCount As Integer, ByRef ByteRead As Integer, ByVal x As Integer) As Integer

    ' Write to the Windows COMM Port
    Private Declare Function WriteFile Lib "kernel32.dll" (ByVal Handle As IntPtr, ByVal Bytes() As Byte, ByVal nCount As Integer, ByRef ByteWrote As Integer, ByVal x As Integer) As Integer

    Private Declare Function SetCommBreak Lib "kernel32.dll" (ByVal pHandle As IntPtr) As Integer
    Private Declare Function ClearCommBreak Lib "kernel32.dll" (ByVal pHandle As IntPtr) As Integer
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Default constructor, setup the port parameter
    ''' </summary>
    Public Sub New()

        ' set the actual struct size
        _dcbCommPort.Length = Marshal.SizeOf(GetType(DeviceControlBlock))

        ' Setup Initial Com Port Parameters 
        ' port may not be open yet as caller may change com port setting before opening
        Me._dcbCommPort.BaudRate = 9600

        Me.SetControlFlag(ControlLine.Binary, 1)
        Me.SetControlFlag(ControlLine.DtrControl, 1)
        Me.SetControlFlag(ControlLine.RtsControl, 1)

        Me._dcbCommPort.Reserved = 0
        Me._dcbCommPort.XonLimit = 1024
        Me._dcbCommPort.XoffLimit = 1024
        Me._dcbCommPort.ByteSize = 8
        Me._dcbCommPort.Parity = 0
        Me._dcbCommPort.StopBits = 0
        Me._dcbCommPort.XonCharacter = Chr(17)
        Me._dcbCommPort.XoffCharacter = Chr(19)
    End Sub

#End Region

#Region "Serial Functions"
    ''' <summary>
    ''' Get the serial port ID
    ''' </summary>
    Public Function GetPortNumber() As Integer
        Return Me._port
    End Function

    ''' <summary>
    ''' Set the serial port ID
    ''' </summary>
    Public Sub SetPortNumber(ByVal value As Integer)
        Me._port = value
    End Sub

    ''' <summary>
    ''' Gets the baud rate of the serial port
    ''' </summary>
    Public Function GetBaudRate() As Integer
        Return Me._dcbCommPort.BaudRate
    End Function

    ''' <summary>
    ''' Sets the baud rate of the serial port
    ''' </summary>
    Public Sub SetBaudRate(ByVal value As Integer)
        Me._dcbCommPort.BaudRate = value
    End Sub

    ''' <summary>
    ''' Gets the transmit queue size in bytes
    ''' </summary>
    Public Function GetOutputBufferSize() As Integer
        Return Me._transmitQSize
    End Function

    ''' <summary>
    ''' Sets the transmit queue size in bytes
    ''' </summary>
    Public Sub SetOutputBufferSize(ByVal value As Integer)
        Me._transmitQSize = value
    End Sub

    ''' <summary>
    ''' Gets the receive queue size in bytes
    ''' </summary>
    Public Function GetInputBufferSize() As Integer
        Return Me._receiveQSize
    End Function

    ''' <summary>
    ''' Sets the receive queue size in bytes
    ''' </summary>
    Public Sub SetInputBufferSize(ByVal value As Integer)
        Me._receiveQSize = value
    End Sub

    Public Function GetOutputQueueCount() As Integer
        Dim WriteError As Integer = 0

        If (ClearCommError(Me._portHandle, WriteError, Me._commStatus) = 0) Then
            Return -1
        End If

        Return Me._commStatus.OutputCount
    End Function

    Public Function GetInputQueueCount() As Integer

        Dim ReadError As Integer = 0

        If (ClearCommError(Me._portHandle, ReadError, Me._commStatus) = 0) Then
            Return -1
        End If

        Return Me._commStatus.InputCount
    End Function
    ''' <summary>
    ''' Open the current active port
    ''' </summary>
    ''' <returns>
    '''    True     Open Successful
    '''    False    Failed
    ''' </returns>
    Public Function Open() As Boolean
        Dim portName As String
        Dim Success(3) As Integer
        Dim i As Integer

        If (Me._port <= 0) Then   ' if not valid port, return error.
            Return False
        End If

        portName = "COM" + Me._port.ToString

        ' Open COM port by getting back read\write handle.
        Me._portHandle = CreateFile(portName, (COMMAND_HANDLE.GENERIC_READ Or COMMAND_HANDLE.GENERIC_WRITE), 0, 0, COMMAND_HANDLE.OPEN_EXISTING, 0, IntPtr.Zero)

        If (Me._portHandle.ToInt32() = COMMAND_HANDLE.INVALID_HANDLE_VALUE) Then
            Return False
        End If

        ' Set com parameters in Win32 com port control block.
        Success(0) = SetCommState(Me._portHandle, Me._dcbCommPort)

        ' Make sure serial port queue sizes are correct.
        Success(1) = SetupComm(Me._portHandle, Me._receiveQSize, Me._transmitQSize)

        ' Make sure pending operations are aborted and the buffers are purged.
        Success(2) = PurgeComm(Me._portHandle, (PURGE_FLAGS.PURGE_TXABORT Or PURGE_FLAGS.PURGE_RXABORT Or PURGE_FLAGS.PURGE_TXCLEAR Or PURGE_FLAGS.PURGE_RXCLEAR))

        Me._ptoCommTimeOuts.ReadIntervalTimeout = Me._pollTimeout
        Me._ptoCommTimeOuts.ReadTotalTimeoutMultiplier = 10
        Me._ptoCommTimeOuts.ReadTotalTimeoutConstant = Me._pollTimeout
        Me._ptoCommTimeOuts.WriteTotalTimeoutMultiplier = 10
        Me._ptoCommTimeOuts.WriteTotalTimeoutConstant = Me._pollTimeout

        Success(3) = SetCommTimeouts(Me._portHandle, Me._ptoCommTimeOuts)


        ' Check to see if any failures occurred...
        For i = 0 To 3
            If (Success(i) = 0) Then
                ' something wrong. return error.
                Me.Close()
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Open the port with the given port id
    ''' </summary>
    ''' <param name="portNumber">The port id</param>
    ''' <returns>
    '''   True if open successful, false if failed
    ''' </returns>
    Public Function OpenPort(ByVal portNumber As Byte) As Boolean
        Me._port = portNumber

        Return Me.Open()
    End Function

    ''' <summary>
    ''' Close the opened port
    ''' </summary>
    ''' <returns>
    '''   True if close successful, false if failed
    ''' </returns>
    Public Function Close() As Boolean
        Dim result As Integer

        ' Close "handle" to control access to this COMM port.
        result = CloseHandle(Me._portHandle)

        If (result <> 0) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Write data to the serial port
    ''' </summary>
    ''' <param name="data">The string to be written to the port</param>
    ''' <returns>
    '''   True     Transmission successful
    '''   False    Transmission failed
    '''</returns> 
    Public Function WriteString(ByVal data As String) As Boolean
        Dim TxBuffer As Byte() = System.Text.Encoding.ASCII.GetBytes(data)

        ' handle binary or text; may not be null terminated, use length
        Return Write(TxBuffer)
    End Function
    ''' <summary>
    ''' Write data to the serial port
    ''' </summary>
    ''' <param name="data">An array bytes to send</param>
    ''' <returns>
    '''   True     Transmission successful
    '''   False    Transmission failed
    ''' </returns> 
    Public Function Write(ByVal data As Byte()) As Boolean
        Dim ByteToWrite As Integer
        Dim BytesWrote As Integer
        Dim result As Integer

        ' Do not assume null terminated string...
        ByteToWrite = data.Length

        ' Default, don't know if it will succeed.
        result = WriteFile(Me._portHandle, data, ByteToWrite, BytesWrote, 0)

        ' Make sure port wrote to didn't fail..
        If (result <> 0 AndAlso ByteToWrite = BytesWrote) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads all characters in the queue and returns it as an array of bytes
    ''' </summary>
    ''' <returns>
    '''   A byte array containing bytes read from the queue
    ''' </returns>
    Public Function ReadAvailableBytes() As Byte()
        Dim status As Integer
        Dim errors As Integer

        status = ClearCommError(Me._portHandle, errors, Me._commStatus)

        ' Make sure we got it. Return result.
        If (status = 0) Then
            Return Nothing
        Else
            Return Me.ReadBytes(Me._commStatus.InputCount)
        End If
    End Function

    ''' <summary>
    ''' Reads a specified number of bytes from the serial port
    ''' </summary>
    ''' <param name="bytesToRead">The number of bytes to read from the queue</param>
    ''' <returns>
    '''   A byte array containing the bytes read from the queue 
    ''' </returns>
    Public Function ReadBytes(ByVal bytesToRead As Integer) As Byte()
        Dim data As Byte()
        Dim status As Integer
        Dim bytesRead As Integer

        ' If no characters on port then return a null string.
        If (bytesToRead <= 0) Then
            Return Nothing
        End If

        data = New Byte(bytesToRead - 1) {}
        status = ReadFile(Me._portHandle, data, bytesToRead, bytesRead, 0)

        ' Make sure port read from didn't fail..
        If (status <> 0 AndAlso bytesToRead = bytesRead) Then
            Return data
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Read a string from the serial port
    ''' </summary>
    ''' <returns>The raw string read from the queue if successful, null otherwise</returns>
    Public Function ReadAvailableString() As String
        Dim data As Byte() = Me.ReadAvailableBytes()

        If (data IsNot Nothing) Then
            Return System.Text.Encoding.ASCII.GetString(data)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Read a string of specified length from the serial port
    ''' </summary>
    ''' <returns>The raw string read from the queue if successful, null otherwise</returns>
    Public Function ReadString(ByVal bytesToRead As Integer) As String
        Dim data As Byte() = Me.ReadBytes(bytesToRead)

        If (data IsNot Nothing) Then
            Return System.Text.Encoding.ASCII.GetString(data)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Clear To Send check; purges the output buffer of the port
    ''' </summary>
    ''' <returns>
    '''  True     The call succeeded
    '''  False    The call failed
    ''' </returns>
    Public Function IsClearToSend() As Boolean
        Dim result As Integer

        result = PurgeComm(Me._portHandle, PURGE_FLAGS.PURGE_TXCLEAR)
        If (result <> 0) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Data Set Ready check; purges the input buffer of the port
    ''' </summary>
    ''' <returns>
    '''   True     The call succeeded
    '''   False    The call failed
    ''' </returns>
    Public Function IsDataSetReady() As Boolean
        Dim result As Integer

        result = PurgeComm(Me._portHandle, PURGE_FLAGS.PURGE_RXCLEAR)
        If (result <> 0) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "Other Functions"
    ''' <summary>
    ''' Set a flag of the device control block
    ''' </summary>
    ''' <param name="line">The flag to set</param>
    ''' <param name="value">The value of the flag; 0 - 3 for the two-bit flags</param>
    Private Sub SetControlFlag(ByVal line As ControlLine, ByVal value As Integer)
        Dim mask As Integer = CInt(line) * 2
        If (mask = 0) Then
            mask = 1
        End If
        Dim fieldMask As Integer = mask + mask * 2

        Select Case line
            Case ControlLine.DtrControl, ControlLine.RtsControl
                Me._dcbCommPort.Flags = Me._dcbCommPort.Flags And Not fieldMask
                Select Case value
                    Case 1
                        Me._dcbCommPort.Flags = Me._dcbCommPort.Flags Or mask
                    Case 2
                        Me._dcbCommPort.Flags = Me._dcbCommPort.Flags Or (mask * 2)
                    Case 3
                        Me._dcbCommPort.Flags = Me._dcbCommPort.Flags Or fieldMask
                End Select
            Case Else
                If (value = 0) Then
                    Me._dcbCommPort.Flags = Me._dcbCommPort.Flags And Not mask
                Else
                    Me._dcbCommPort.Flags = Me._dcbCommPort.Flags Or mask
                End If
        End Select
    End Sub

#End Region

End Class
