' Defines nested classes that each model one configurable object as byte buffers: most hold a
' fixed two-byte id, a qualifier byte, an access byte and a current and default value. Typed
' properties translate between .NET numbers or strings and those buffers. Numbers are stored most
' significant byte first in 2, 3 or 4 byte widths, and text is stored as zero-padded UTF-8. The
' raw *Bytes properties replace a whole buffer only with an array of the same length, so each
' object's buffer sizes stay fixed and the typed accessors' byte offsets stay in range. Rejected
' input throws ApplicationException carrying one of the CTR_error_* messages, and validate gives
' each object's own check of its current value.
Partial Public Class clsCtrObj

    Partial Public Class TOses_0

        ''' <summary>
        ''' Returns the value buffer itself, not a copy, so writing into the returned array changes
        ''' this object. The setter accepts only an array of exactly the current length. A Nothing
        ''' argument fails on .Length with NullReferenceException instead of the
        ''' ApplicationException.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    ' The caller's array becomes the buffer by reference, so any later change the
                    ' caller makes to that array shows through here.
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes default bytes 0 to 2 as an unsigned 24-bit number, most significant
        ''' byte first. The getter leaves the top byte of its scratch Int32 at zero, so the result
        ''' is always 0 to 16777215.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim objDefaultTempByte(3) As Byte
                ' Bytes are reversed into the scratch array so BitConverter sees little-endian
                ' order. Example: stored {0x01, 0x23, 0x45} becomes {0x45, 0x23, 0x01, 0x00},
                ' which reads as 0x012345 = 74565 on a little-endian machine.
                objDefaultTempByte(2) = objDefault(0)
                objDefaultTempByte(1) = objDefault(1)
                objDefaultTempByte(0) = objDefault(2)
                Return BitConverter.ToInt32(objDefaultTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' 16777216 is 2^24, the first number that no longer fits in three bytes.
                ' Out-of-range input throws before any byte is written, so the buffer keeps its
                ' old content.
                If value >= 0 And value < 16777216 Then
                    ' On little-endian platforms GetBytes puts the least significant byte first,
                    ' so index 2 goes to default byte 0. Example: 74565 gives {0x45, 0x23, 0x01,
                    ' 0x00} and stores {0x01, 0x23, 0x45}. Byte 3 is zero for every accepted value
                    ' and is dropped.
                    Dim objDefaultTempByte = BitConverter.GetBytes(value)
                    objDefault(0) = objDefaultTempByte(2)
                    objDefault(1) = objDefaultTempByte(1)
                    objDefault(2) = objDefaultTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raw access to the default buffer with the same rules as objValBytes: the internal array
        ''' is returned, and a replacement must have the same length. After a replacement, objDef
        ''' reads its bytes 0 to 2 from the new array.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decodes value bytes 0 to 2 with the same most-significant-first layout as objDef and
        ''' returns whether the resulting number is not negative.
        ''' </summary>
        Public Function validate() As Boolean
            Dim rxBuffer(3) As Byte
            rxBuffer(2) = objValue(0)
            rxBuffer(1) = objValue(1)
            rxBuffer(0) = objValue(2)
            Dim val As Double = BitConverter.ToInt32(rxBuffer, 0)
            If (val >= 0) Then Return True
            Return False
        End Function

    End Class

    ''' <summary>
    ''' Keeps a 24-byte value and a 24-byte default that are handled only as raw buffers. There is
    ''' no typed accessor, and validate returns True whatever the buffer holds.
    ''' </summary>
    Public Class Spont_1
        ''' <summary>
        ''' Fixed identifier bytes for this object. objId returns this same array, so callers must
        ''' not write into it.
        ''' </summary>
        Private objectId As Byte() = New Byte() {14, 208}
        Private objQualificator As Byte
        Private objValue(23) As Byte
        ''' <summary>
        ''' &amp;HF is the access byte each new instance starts with; objAcc can replace it.
        ''' </summary>
        Private objAccess As Byte = &HF
        Private objDefault(23) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only a 24-byte array is accepted, which keeps the buffer at the size declared for
        ''' objValue.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same fixed-length rule for the default buffer. The returned array is the live buffer,
        ''' not a snapshot.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The content is not inspected, so any 24 bytes count as valid.
        ''' </summary>
        Public Function validate() As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Same shape as Spont_1 (24-byte value and default, raw access only, validate always True)
    ''' under the id {14, 209}. A change to one class's layout has to be repeated in the other by
    ''' hand.
    ''' </summary>
    Public Class Spont_2
        Private objectId As Byte() = New Byte() {14, 209}
        Private objQualificator As Byte
        Private objValue(23) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(23) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The content is not inspected, so any 24 bytes count as valid.
        ''' </summary>
        Public Function validate() As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Stores a text value and a text default as 117-byte UTF-8 buffers padded with zero bytes.
    ''' objVal and objDef convert strings in and out, while objValBytes and objDefBytes exchange a
    ''' whole buffer.
    ''' </summary>
    Public Class GPRS_S_1
        Private objectId As Byte() = New Byte() {14, 225}
        Private objQualificator As Byte
        ''' <summary>
        ''' One encoder instance serves both string properties. A UTF8Encoding built with the
        ''' parameterless constructor replaces invalid byte sequences with U+FFFD when decoding,
        ''' rather than throwing.
        ''' </summary>
        Private utf8 As New System.Text.UTF8Encoding()
        ''' <summary>
        ''' Indices 0 to 116 give 117 bytes, the most UTF-8 bytes a stored string may take.
        ''' </summary>
        Private objValue(116) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(116) As Byte

        ''' <summary>
        ''' Writes zero over default bytes 0 to 115. Because a new Byte array already starts zeroed,
        ''' the default decodes as a run of NUL characters until objDef or objDefBytes sets it.
        ''' </summary>
        Sub New()
            MyBase.New()
            For i As Integer = 0 To 115
                objDefault(i) = 0
            Next
        End Sub

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The getter decodes all 117 bytes, so the zero padding comes back as trailing NUL
        ''' characters. Example: after objVal = "ABC", the getter returns "ABC" followed by 114
        ''' Chr(0).
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal value As String)
                ' Length is counted in encoded bytes, not characters. A character outside ASCII
                ' takes two to four bytes, so a string shorter than 117 characters can still be
                ' rejected. A Nothing value makes GetBytes throw ArgumentNullException.
                Dim valueBytes As Byte() = utf8.GetBytes(value)
                If Not (valueBytes.Length > objValue.Length) Then
                    ' Writes into the existing array in place: the encoded bytes are copied and
                    ' every remaining byte is zeroed, so no tail of a longer earlier string
                    ' survives. Example: "ABC" sets bytes 0 to 2 to 65, 66, 67 and bytes 3 to 116
                    ' to 0. Because the array object is kept, a buffer handed in earlier through
                    ' objValBytes is changed as well.
                    For i As Integer = 0 To objValue.Length - 1
                        If i < valueBytes.Length Then
                            objValue(i) = valueBytes(i)
                        Else
                            objValue(i) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Replaces the whole 117-byte buffer. Bytes passed here are not checked for valid UTF-8 or
        ''' for zero padding; objVal simply decodes whatever they hold.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same encoding, byte-length limit and zero padding as objVal, applied to the default
        ''' buffer. Its getter also returns the trailing NUL characters.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal value As String)
                Dim valueBytes As Byte() = utf8.GetBytes(value)
                If Not (valueBytes.Length > objDefault.Length) Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < valueBytes.Length Then
                            objDefault(i) = valueBytes(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Treats the value as set when its first byte is non-zero. After objVal = "", every byte
        ''' is zero and this returns False.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue(0) <> 0 Then Return True
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Packs two unsigned 24-bit numbers into one 6-byte buffer: the main number in bytes 0 to 2
    ''' and the secondary number in bytes 3 to 5, each most significant byte first. The default
    ''' buffer uses the same layout. The qualifier, limited to 0 to 6, serves validate as a decimal
    ''' exponent for both numbers.
    ''' </summary>
    Public Class TresBatt
        Private objectId As Byte() = New Byte() {15, 80}
        Private objQualificator As Byte
        Private objValue(5) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(5) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Only 0 to 6 is accepted here, a narrower range than most other classes'
                ' qualifiers. Anything else throws and leaves the old qualifier in place.
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Both halves share objValue, so setting objValMain leaves bytes 3 to 5 untouched, and the
        ''' secondary setter leaves bytes 0 to 2 alone. Example: objValMain = 1000 stores {0x00,
        ''' 0x03, 0xE8} in bytes 0 to 2.
        ''' </summary>
        Public Property objValMain() As Integer
            Get
                Dim objValueTempByte(3) As Byte
                objValueTempByte(2) = objValue(0)
                objValueTempByte(1) = objValue(1)
                objValueTempByte(0) = objValue(2)
                Return BitConverter.ToInt32(objValueTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' Values from 0 to 16777215 (2^24 - 1) fit in three bytes. Anything outside throws
                ' before the buffer changes.
                If value >= 0 And value < 16777216 Then
                    Dim objValueTempByte = BitConverter.GetBytes(value)
                    objValue(0) = objValueTempByte(2)
                    objValue(1) = objValueTempByte(1)
                    objValue(2) = objValueTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same conversion as objValMain, shifted three bytes along. Example: bytes 3 to 5 holding
        ''' {0x00, 0x01, 0x00} read back as 256.
        ''' </summary>
        Public Property objValSecondary() As Integer
            Get
                Dim objValueTempByte(3) As Byte
                objValueTempByte(2) = objValue(3)
                objValueTempByte(1) = objValue(4)
                objValueTempByte(0) = objValue(5)
                Return BitConverter.ToInt32(objValueTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 16777216 Then
                    Dim objValueTempByte = BitConverter.GetBytes(value)
                    objValue(3) = objValueTempByte(2)
                    objValue(4) = objValueTempByte(1)
                    objValue(5) = objValueTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Swapping in a new 6-byte array replaces both halves at once. The typed properties then
        ''' read and write that new array.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default-buffer counterpart of objValMain, using bytes 0 to 2 of objDefault in the same
        ''' most-significant-first order.
        ''' </summary>
        Public Property objDefMain() As Integer
            Get
                Dim objDefaultTempByte(3) As Byte
                objDefaultTempByte(2) = objDefault(0)
                objDefaultTempByte(1) = objDefault(1)
                objDefaultTempByte(0) = objDefault(2)
                Return BitConverter.ToInt32(objDefaultTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 16777216 Then
                    Dim objDefaultTempByte = BitConverter.GetBytes(value)
                    objDefault(0) = objDefaultTempByte(2)
                    objDefault(1) = objDefaultTempByte(1)
                    objDefault(2) = objDefaultTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default-buffer counterpart of objValSecondary, using bytes 3 to 5 of objDefault.
        ''' </summary>
        Public Property objDefSecondary() As Integer
            Get
                Dim objDefaultTempByte(3) As Byte
                objDefaultTempByte(2) = objDefault(3)
                objDefaultTempByte(1) = objDefault(4)
                objDefaultTempByte(0) = objDefault(5)
                Return BitConverter.ToInt32(objDefaultTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 16777216 Then
                    Dim objDefaultTempByte = BitConverter.GetBytes(value)
                    objDefault(3) = objDefaultTempByte(2)
                    objDefault(4) = objDefaultTempByte(1)
                    objDefault(5) = objDefaultTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decodes the main half, scales it by the qualifier, and checks it is not negative; only
        ''' then does it decode and check the secondary half the same way. It returns True only when
        ''' both checks pass. Example: qualifier 2 and main bytes {0x00, 0x04, 0xD2} give 1234 / 100
        ''' = 12.34.
        ''' </summary>
        Public Function validate() As Boolean
            Dim rxBuffer(3) As Byte
            rxBuffer(2) = objValue(0)
            rxBuffer(1) = objValue(1)
            rxBuffer(0) = objValue(2)
            ' objQualificator And 7 keeps the exponent between 0 and 7. Dividing by a positive
            ' power of ten scales the reading but cannot change its sign.
            Dim val As Double = BitConverter.ToInt32(rxBuffer, 0) / Math.Pow(10, objQualificator And 7)
            If val >= 0 Then
                ' rxBuffer is reused: indices 0 to 2 are overwritten with the secondary bytes, and
                ' index 3 is still zero from the array's creation.
                rxBuffer(2) = objValue(3)
                rxBuffer(1) = objValue(4)
                rxBuffer(0) = objValue(5)
                val = BitConverter.ToInt32(rxBuffer, 0) / Math.Pow(10, objQualificator And 7)
                If val >= 0 Then Return True
            End If
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Same two-number 6-byte layout, qualifier range and validate logic as TresBatt, under the id
    ''' {15, 81}. Both classes carry their own copy of the code, so a layout change must be made in
    ''' each.
    ''' </summary>
    Public Class OuBatt
        Private objectId As Byte() = New Byte() {15, 81}
        Private objQualificator As Byte
        Private objValue(5) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(5) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads value bytes 0 to 2 as the main number and writes them back most significant byte
        ''' first. Bytes 3 to 5 are never touched by this property.
        ''' </summary>
        Public Property objValMain() As Integer
            Get
                Dim objValueTempByte(3) As Byte
                objValueTempByte(2) = objValue(0)
                objValueTempByte(1) = objValue(1)
                objValueTempByte(0) = objValue(2)
                Return BitConverter.ToInt32(objValueTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 16777216 Then
                    Dim objValueTempByte = BitConverter.GetBytes(value)
                    objValue(0) = objValueTempByte(2)
                    objValue(1) = objValueTempByte(1)
                    objValue(2) = objValueTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Works on value bytes 3 to 5 only. Example: setting 70000 (0x011170) stores {0x01, 0x11,
        ''' 0x70}.
        ''' </summary>
        Public Property objValSecondary() As Integer
            Get
                Dim objValueTempByte(3) As Byte
                objValueTempByte(2) = objValue(3)
                objValueTempByte(1) = objValue(4)
                objValueTempByte(0) = objValue(5)
                Return BitConverter.ToInt32(objValueTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 16777216 Then
                    Dim objValueTempByte = BitConverter.GetBytes(value)
                    objValue(3) = objValueTempByte(2)
                    objValue(4) = objValueTempByte(1)
                    objValue(5) = objValueTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default main number in objDefault bytes 0 to 2, with the same 2^24 limit as the value
        ''' side.
        ''' </summary>
        Public Property objDefMain() As Integer
            Get
                Dim objDefaultTempByte(3) As Byte
                objDefaultTempByte(2) = objDefault(0)
                objDefaultTempByte(1) = objDefault(1)
                objDefaultTempByte(0) = objDefault(2)
                Return BitConverter.ToInt32(objDefaultTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 16777216 Then
                    Dim objDefaultTempByte = BitConverter.GetBytes(value)
                    objDefault(0) = objDefaultTempByte(2)
                    objDefault(1) = objDefaultTempByte(1)
                    objDefault(2) = objDefaultTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default secondary number in objDefault bytes 3 to 5.
        ''' </summary>
        Public Property objDefSecondary() As Integer
            Get
                Dim objDefaultTempByte(3) As Byte
                objDefaultTempByte(2) = objDefault(3)
                objDefaultTempByte(1) = objDefault(4)
                objDefaultTempByte(0) = objDefault(5)
                Return BitConverter.ToInt32(objDefaultTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 16777216 Then
                    Dim objDefaultTempByte = BitConverter.GetBytes(value)
                    objDefault(3) = objDefaultTempByte(2)
                    objDefault(4) = objDefaultTempByte(1)
                    objDefault(5) = objDefaultTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same staged check as TresBatt.validate: the secondary half is decoded only after the
        ''' main half, scaled by 10^(qualifier And 7), is found not negative.
        ''' </summary>
        Public Function validate() As Boolean
            Dim rxBuffer(3) As Byte
            rxBuffer(2) = objValue(0)
            rxBuffer(1) = objValue(1)
            rxBuffer(0) = objValue(2)
            Dim val As Double = BitConverter.ToInt32(rxBuffer, 0) / Math.Pow(10, objQualificator And 7)
            If val >= 0 Then
                rxBuffer(2) = objValue(3)
                rxBuffer(1) = objValue(4)
                rxBuffer(0) = objValue(5)
                val = BitConverter.ToInt32(rxBuffer, 0) / Math.Pow(10, objQualificator And 7)
                If val >= 0 Then Return True
            End If
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Holds one unsigned 16-bit number in a 2-byte buffer, most significant byte first. The
    ''' default starts as {0, 1}, which objDef reads as 1.
    ''' </summary>
    Public Class NEM
        Private objectId As Byte() = New Byte() {16, 16}
        Private objQualificator As Byte
        Private objValue(1) As Byte
        Private objAccess As Byte = &HF
        Private objDefault As Byte() = New Byte() {0, 1}

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The two bytes are placed in reverse order into a zeroed 4-byte array, so the result is
        ''' always 0 to 65535. Example: {0x01, 0x2C} reads as 300.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim objValueTempByte(3) As Byte
                objValueTempByte(1) = objValue(0)
                objValueTempByte(0) = objValue(1)
                Return BitConverter.ToInt32(objValueTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' 65536 is 2^16. Larger or negative input throws before either byte is written.
                If value >= 0 And value < 65536 Then
                    Dim objValueTempByte = BitConverter.GetBytes(value)
                    objValue(0) = objValueTempByte(1)
                    objValue(1) = objValueTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same 16-bit conversion applied to the default buffer. Example: the initial {0, 1} reads
        ''' as 1, and objDef = 300 stores {0x01, 0x2C}.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim objDefaultTempByte(3) As Byte
                objDefaultTempByte(1) = objDefault(0)
                objDefaultTempByte(0) = objDefault(1)
                Return BitConverter.ToInt32(objDefaultTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 65536 Then
                    Dim objDefaultTempByte = BitConverter.GetBytes(value)
                    objDefault(0) = objDefaultTempByte(1)
                    objDefault(1) = objDefaultTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Requires a strictly positive number. A value of {0, 0} fails, while {0, 1}, the same
        ''' bytes as the initial default, passes.
        ''' </summary>
        Public Function validate() As Boolean
            Dim rxBuffer(3) As Byte
            rxBuffer(1) = objValue(0)
            rxBuffer(0) = objValue(1)
            Dim val As Double = BitConverter.ToInt32(rxBuffer, 0)
            If val > 0 Then Return True
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Carries only an id, a qualifier limited to 0 to 6 and an access byte that starts at 0
    ''' instead of &amp;HF. It has no value, no default and no validate.
    ''' </summary>
    Public Class F_RDEF
        Private objectId As Byte() = New Byte() {17, 2}
        Private objQualificator As Byte = 0
        Private objAccess As Byte = 0

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Stores its value and its default as single bytes restricted to 0 to 3, exposed as Integer. A
    ''' new instance starts with both at 0.
    ''' </summary>
    Public Class SD
        Private objectId As Byte() = New Byte() {18, 0}
        Private objQualificator As Byte
        Private objValue As Byte
        Private objAccess As Byte = &HF
        Private objDefault As Byte = 0

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As Integer
            Get
                Return objValue
            End Get
            Set(ByVal value As Integer)
                ' The range is checked on the Integer before CByte, so the conversion cannot
                ' overflow. An input of 4 or -1 throws ApplicationException and leaves the old
                ' value.
                If value >= 0 And value <= 3 Then
                    objValue = CByte(value)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDef() As Integer
            Get
                Return objDefault
            End Get
            Set(ByVal value As Integer)
                ' Same 0 to 3 rule for the default byte.
                If value >= 0 And value <= 3 Then
                    objDefault = CByte(value)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Confirms the stored byte lies within the 0 to 3 range that the setters enforce.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue >= 0 And objValue <= 3 Then Return True
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Holds a 32-bit number in a 4-byte buffer, most significant byte first, for both the value
    ''' and the default.
    ''' </summary>
    Public Class Diagn
        Private objectId As Byte() = New Byte() {18, 16}
        Private objQualificator As Byte
        Private objValue(3) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(3) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' All four bytes are reversed into a little-endian Int32. Example: {0x12, 0x34, 0x56,
        ''' 0x78} reads as 305419896. A first byte of 0x80 or more, which can arrive through
        ''' objValBytes, reads back as a negative number.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim objValueTempByte(3) As Byte
                objValueTempByte(3) = objValue(0)
                objValueTempByte(2) = objValue(1)
                objValueTempByte(1) = objValue(2)
                objValueTempByte(0) = objValue(3)
                Return BitConverter.ToInt32(objValueTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' Negative input throws. A non-negative Integer has all four of its bytes written,
                ' high byte first.
                If value >= 0 And value < 2 ^ 32 Then
                    Dim objValueTempByte = BitConverter.GetBytes(value)
                    objValue(0) = objValueTempByte(3)
                    objValue(1) = objValueTempByte(2)
                    objValue(2) = objValueTempByte(1)
                    objValue(3) = objValueTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same four-byte reversal applied to the default buffer. Example: objDef = 1 stores {0, 0,
        ''' 0, 1}.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim objDefaultTempByte(3) As Byte
                objDefaultTempByte(3) = objDefault(0)
                objDefaultTempByte(2) = objDefault(1)
                objDefaultTempByte(1) = objDefault(2)
                objDefaultTempByte(0) = objDefault(3)
                Return BitConverter.ToInt32(objDefaultTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 2 ^ 32 Then
                    Dim objDefaultTempByte = BitConverter.GetBytes(value)
                    objDefault(0) = objDefaultTempByte(3)
                    objDefault(1) = objDefaultTempByte(2)
                    objDefault(2) = objDefaultTempByte(1)
                    objDefault(3) = objDefaultTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' No content check is made; any four bytes are treated as valid.
        ''' </summary>
        Public Function validate() As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Same 2-byte, most-significant-first layout as NEM, except that the default starts as two
    ''' zero bytes and validate accepts any content.
    ''' </summary>
    Public Class DiagnRS_g
        Private objectId As Byte() = New Byte() {18, 99}
        Private objQualificator As Byte
        Private objValue(1) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(1) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Example: bytes {0x00, 0xFF} read as 255, and setting 256 stores {0x01, 0x00}.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim objValueTempByte(3) As Byte
                objValueTempByte(1) = objValue(0)
                objValueTempByte(0) = objValue(1)
                Return BitConverter.ToInt32(objValueTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 65536 Then
                    Dim objValueTempByte = BitConverter.GetBytes(value)
                    objValue(0) = objValueTempByte(1)
                    objValue(1) = objValueTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' 16-bit default in the same byte order as objVal. A fresh instance reads 0 here.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim objDefaultTempByte(3) As Byte
                objDefaultTempByte(1) = objDefault(0)
                objDefaultTempByte(0) = objDefault(1)
                Return BitConverter.ToInt32(objDefaultTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 65536 Then
                    Dim objDefaultTempByte = BitConverter.GetBytes(value)
                    objDefault(0) = objDefaultTempByte(1)
                    objDefault(1) = objDefaultTempByte(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Function validate() As Boolean
            Return True
        End Function
    End Class

    Partial Public Class DiagnRS_pf
        ''' <summary>
        ''' The id is assigned in the constructor rather than at its declaration; objId returns {18,
        ''' 102} once New has run.
        ''' </summary>
        Private objectId As Byte()
        Private objQualificator As Byte
        Private objValue(1) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(1) As Byte

        Sub New()
            MyBase.New()
            Me.objectId = New Byte() {18, 102}
        End Sub

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same 16-bit encoding as NEM.objVal: bytes are swapped into a zeroed Int32 for reading
        ''' and back out for writing. Example: 513 is stored as {0x02, 0x01}.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim objValueTempByte(3) As Byte
                objValueTempByte(1) = objValue(0)
                objValueTempByte(0) = objValue(1)

                Return BitConverter.ToInt32(objValueTempByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 0 to 65535 only. Other input throws before the buffer changes.
                If value >= 0 And value < 65536 Then
                    Dim objValueTempByte = BitConverter.GetBytes(value)
                    objValue(0) = objValueTempByte(1)
                    objValue(1) = objValueTempByte(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

    End Class
End Class
