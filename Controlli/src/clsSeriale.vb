' Wraps one SerialPort to open it (with its current settings or with explicit parameters), close
' it, send and receive raw bytes and drive the DTR and RTS lines. Once setLog has supplied a log,
' opening, closing, sending and any non-empty receive are recorded, with the bytes shown both as
' hex and as characters. The port must be open before Serial_Send or Serial_Receive is called.
Imports System.IO.Ports

Public Class clsSeriale
    ''' <summary>
    ''' The port settings stay on this object after Serial_Close, so a later parameterless
    ''' Serial_Open reuses them.
    ''' </summary>
    Dim WithEvents mCom As New SerialPort
    Private mLog As clsLog
    Public Const ClassName As String = "clsSeriale"

    Public Sub setLog(ByRef log As clsLog)
        mLog = log
    End Sub

    ''' <summary>
    ''' Opens with whatever settings mCom already holds. If Open throws, the log line is skipped.
    ''' </summary>
    Public Sub Serial_Open()
        mCom.Open()
        If mLog IsNot Nothing Then
            mLog.addEvent("Serial Open")
        End If
    End Sub
    ''' <summary>
    ''' Every setting is assigned before Open. The single timeout, in milliseconds, is used for both
    ''' reads and writes.
    ''' </summary>
    Public Sub Serial_Open(ByVal comName As String, ByVal baudRate As Integer, ByVal parity As Parity, ByVal nbit As Integer, ByVal stopBits As StopBits, ByVal timeout As Integer, ByVal flowControl As Handshake)
        mCom.PortName = comName
        mCom.BaudRate = baudRate
        mCom.Parity = parity
        mCom.DataBits = nbit
        mCom.StopBits = stopBits
        mCom.WriteTimeout = timeout
        mCom.ReadTimeout = timeout
        mCom.Handshake = flowControl
        mCom.Open()
        If mLog IsNot Nothing Then
            mLog.addEvent("Serial Open with : COM_NAME = " + comName _
                          + " BAUD_RATE = " + baudRate.ToString _
                          + " PARITY = " + parity.ToString _
                          + " NBIT = " + nbit.ToString _
                          + " STOP_BITS = " + stopBits.ToString _
                          + " TIMEOUT = " + timeout.ToString _
                          + " FLOW CONTROL = " + flowControl.ToString)
        End If
    End Sub

    Public Sub Serial_Close()
        mCom.Close()
        If mLog IsNot Nothing Then
            mLog.addEvent("Serial Close")
        End If
    End Sub

    Public Function Serial_isOpen() As Boolean
        If mCom IsNot Nothing Then
            Return mCom.IsOpen
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Lists the port names present on the machine, whether or not mCom is open.
    ''' </summary>
    Public Function Get_Serial() As String()
        Return SerialPort.GetPortNames()
    End Function

    ''' <summary>
    ''' Writes the whole buffer. For bytes 65 and 13 the log reads "0x41 0x0D : A" followed by a
    ''' carriage return.
    ''' </summary>
    Public Sub Serial_Send(ByRef buf() As Byte)
        mCom.Write(buf, 0, buf.Length)
        If mLog IsNot Nothing Then
            Dim bufHex As String = ""
            Dim bufChar As String = ""
            For i As Integer = 0 To buf.Length - 1
                bufHex += "0x" + buf(i).ToString("X2") + " "
                bufChar += Chr(buf(i))
            Next
            mLog.addEvent("Serial Send : --> " + bufHex + " : " + bufChar)
        End If
    End Sub

    ''' <summary>
    ''' Returns only the bytes already buffered and never waits for more. With none waiting, to_read
    ''' is 0, so ReDim gives an empty array rather than Nothing, and nothing is logged.
    ''' </summary>
    Public Function Serial_Receive() As Byte()
        Dim to_read As Integer
        Dim readBuf() As Byte
        to_read = mCom.BytesToRead
        ReDim Preserve readBuf(to_read - 1)

        ' Mono's SerialPort waits for data even on a zero-length read, and throws at the timeout.
        If to_read > 0 Then mCom.Read(readBuf, 0, to_read)
        If mLog IsNot Nothing Then
            If to_read > 0 Then
                Dim bufHex As String = ""
                Dim bufChar As String = ""
                For i As Integer = 0 To readBuf.Length - 1
                    bufHex += "0x" + readBuf(i).ToString("X2") + " "
                    bufChar += Chr(readBuf(i))
                Next
                mLog.addEvent("Serial Received : <-- " + bufHex + " : " + bufChar)
            End If
        End If
        Return readBuf
    End Function

    Public Sub setDTR(ByVal v As Boolean)
        mCom.DtrEnable = v
    End Sub

    Public Sub setRTS(ByVal v As Boolean)
        mCom.RtsEnable = v
    End Sub
End Class
