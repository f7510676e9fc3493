Partial Public NotInheritable Class SerialPortHandler

    ' device control block flags, as SetMode sets them (mask = line * 2, Binary = 1)
    Private Enum ControlLine
        Binary = 0
        Parity = 1
        DtrControl = 8
        RtsControl = 2048
    End Enum

    ' parity, as the device control block numbers it
    Public Enum ParityMode
        None = 0
        Odd = 1
        Even = 2
        Mark = 3
        Space = 4
    End Enum

    ' data bits, the device control block's byte size
    Public Enum DataBitCount
        Four = 4
        Five = 5
        Six = 6
        Seven = 7
        Eight = 8
    End Enum

    ' stop bits, as the device control block numbers them
    Public Enum StopBitCount
        One = 0
        OnePointFive = 1
        Two = 2
    End Enum

    ' flow control, as FlowControl() numbers it
    Public Enum FlowControlMode
        None = 0
        XonXoff = 1
        RtsCts = 2
        DtrDsr = 3
    End Enum

End Class
