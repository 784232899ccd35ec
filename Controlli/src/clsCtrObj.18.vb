' Typed accessors for fixed-layout configuration objects, nested inside clsCtrObj. Most of the
' nested classes keep a two-byte type identifier, a qualifier byte, an access byte and two byte
' arrays of equal length, one for the current value and one for the default. Each property reads
' or writes one field at a fixed offset in one of these arrays. Numbers that span several bytes
' are stored most significant byte first, and BitConverter is used to move them to and from
' Integer. Setters range-check their input and throw ApplicationException with a message constant
' from clsCtrObj. objValBytes and objDefBytes swap in whole arrays, which skips the per-field
' checks, and validate re-checks some fields afterwards.
Partial Public Class clsCtrObj
    'DIAGNOSTICA_REGISTRO_STREAM_pf
    Partial Public Class DiagnRS_pf

        'Modificato 21/07/2010
        Public Property objValBytes() As Byte()
            Get
                ' Returns the internal array itself, not a copy, so a caller that writes into the
                ' returned array changes this object's value directly.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Only an array of the same length is accepted, which keeps the fixed offsets used
                ' by the other accessors inside the array. A Nothing argument fails on .Length
                ' before the comparison. The caller's array is stored by reference, so later
                ' changes the caller makes to it show up in this object.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Tipo di accesso all'oggetto
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= &H0 And value < &H100 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore di default
        Public Property objDef() As Integer
            Get
                ' The first two default bytes hold a 16-bit number, most significant byte first.
                ' They go into the low end of a four-byte buffer because BitConverter follows the
                ' machine byte order, which is little-endian on the usual .NET platforms. For
                ' example, objDefault(0)=&H12 and objDefault(1)=&H34 give the buffer
                ' {&H34,&H12,0,0}, which returns 4660.
                Dim temp(3) As Byte
                temp(1) = objDefault(0)
                temp(0) = objDefault(1)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Negative values are refused. Only the two low-order bytes of GetBytes are
                ' written back, so bits above 16 are dropped: 70000 (&H11170) is stored as
                ' &H11,&H70 and reads back as 4464.
                If value >= &H0 And value < &H100000000& Then
                    Dim temp() As Byte = BitConverter.GetBytes(CInt(value))
                    objDefault(0) = temp(1)
                    objDefault(1) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modificato 21/07/2010
        Public Property objDefBytes() As Byte()
            Get
                ' As with objValBytes, the live default array is handed out, so edits to the
                ' result go straight into this object.
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                ' The same length rule applies, so a replacement array cannot shorten the default
                ' below the two bytes that objDef reads.
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Validazione
        Public Function validate() As Boolean
            ' Returns True without looking at any byte of the value or the default.
            Return True
        End Function
    End Class

    'STRUTTURA CONFIGURAZIONE DIGITAL OUTPUT_1
    Public Class Conf_DO_1
        ''' <summary>
        ''' The two-byte type identifier is read-only through objId. Its getter returns this array
        ''' itself.
        ''' </summary>
        Private objectId As Byte() = New Byte() {&H13, &H41}
        ''' <summary>
        ''' The qualifier is kept outside both value arrays. objQlf limits it to the range 0 to 6.
        ''' </summary>
        Private objQualificator As Byte         'Non richiesto ma utile
        ''' <summary>
        ''' One encoder instance serves both name properties, for encoding and for decoding.
        ''' </summary>
        Private utf8 As System.Text.UTF8Encoding = New System.Text.UTF8Encoding()
        ''' <summary>
        ''' The array has 19 bytes. Bytes 0-9 hold the name as NUL-padded UTF-8, byte 10 the input
        ''' type, byte 11 the CAN code, bytes 12-13 the object id, bytes 14-15 the mask, and bytes
        ''' 16-18 the prescaler as a 24-bit number, most significant byte first.
        ''' </summary>
        Private objValue As Byte() = New Byte(18) {}    'Valore
        ''' <summary>
        ''' Starts at &amp;HF and changes only through objAcc or a new instance.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Uses the same 19-byte layout as objValue and is reached through the objDef* properties.
        ''' </summary>
        Private objDefault As Byte() = New Byte(18) {}  'Valore di default

        'Identificativo tipo di oggetto
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore oggetto di tipo INTEGER
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Accepts 0 through 6. &H7 and above raise the qualificator error.
                If value >= &H0 And value < &H7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Nome variabile
        Public Property objValName() As String
            Get
                ' Decodes only the first 10 bytes, so the NUL padding stays in the result. For
                ' example, "AB" comes back as "AB" followed by eight NUL characters, and callers
                ' comparing names need to trim them.
                Return utf8.GetString(objValue, 0, 10)
            End Get
            Set(ByVal value As String)
                ' The ten-byte limit counts UTF-8 bytes, not characters. "ABC" takes 3 bytes, but
                ' an accented letter takes 2, so a ten-letter accented name is refused.
                Dim data As Byte() = utf8.GetBytes(value)
                If data.Length <= 10 Then
                    ' All ten name bytes are rewritten on every set. This way a shorter name also
                    ' clears the leftover bytes of a longer earlier name.
                    For i As Integer = 0 To 9
                        If i < data.Length Then
                            objValue(i) = data(i)
                        Else
                            objValue(i) = &H0       'Riempimento con NULL
                        End If
                    Next
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Tipo variabile di ingresso
        Public Property objValType() As Integer
            Get
                ' The stored Byte is widened, so the result is always 0-255.
                Return objValue(10)
            End Get
            Set(ByVal value As Integer)
                ' The check keeps the Integer inside byte range before the implicit narrowing on
                ' assignment. Without it, a larger value would make the conversion raise
                ' OverflowException instead of the application error.
                If value >= &H0 And value < &H100 Then
                    objValue(10) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Codice  CAN (Campbell API Number)
        Public Property objValCAN() As Integer
            Get
                Return objValue(11)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 1 through 23 (&H18 is excluded). Zero is refused, even though a fresh
                ' array reads 0 here until the property is first set.
                If value >= &H1 And value < &H18 Then
                    objValue(11) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'ObjId variabile di ingresso
        Public Property objValObjID() As Byte()
            Get
                ' Builds a new two-byte array from bytes 12 and 13. Changing the result does not
                ' touch the object, unlike the array returned by objValBytes.
                Dim temp(1) As Byte
                temp(0) = objValue(12)
                temp(1) = objValue(13)
                Return temp
            End Get
            Set(ByVal value As Byte())
                ' The argument must have at least two elements. Only the first two are used and no
                ' other check is made, so a shorter array raises IndexOutOfRangeException.
                objValue(12) = value(0)
                objValue(13) = value(1)
            End Set
        End Property

        'Maschera variabile di ingresso
        Public Property objValMask() As Byte()
            Get
                ' Returns a fresh copy of bytes 14 and 15, in stored order.
                Dim temp(1) As Byte
                temp(0) = objValue(14)
                temp(1) = objValue(15)
                Return temp
            End Get
            Set(ByVal value As Byte())
                ' Same two-element precondition as objValObjID. Extra elements are ignored.
                objValue(14) = value(0)
                objValue(15) = value(1)
            End Set
        End Property

        'Prescaler variabile di ingresso
        Public Property objValPrescaler() As Integer
            Get
                ' The three stored bytes are reversed into the low end of a four-byte buffer whose
                ' top byte stays zero. For example, bytes 16-18 = &H01,&H23,&H45 give
                ' {&H45,&H23,&H01,0}, which returns 74565.
                Dim temp(3) As Byte
                temp(2) = objValue(16)
                temp(1) = objValue(17)
                temp(0) = objValue(18)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' &HFFFFFF is the largest number three bytes can hold. In range, the fourth byte
                ' of GetBytes is always zero, so dropping it loses nothing.
                If value >= &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(16) = temp(2)
                    objValue(17) = temp(1)
                    objValue(18) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modificato 21/07/2010
        Public Property objValBytes() As Byte()
            Get
                ' Returns the live array. Field properties and callers share the same bytes.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Replacing the array skips every field check above, so CAN or name bytes can end
                ' up outside the ranges the setters enforce.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Tipo di accesso all'oggetto
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= &H0 And value < &H100 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Nome variabile
        Public Property objDefName() As String
            Get
                ' Reads the default name with the same ten-byte window and NUL padding as
                ' objValName.
                Return utf8.GetString(objDefault, 0, 10)
            End Get
            Set(ByVal value As String)
                ' Same UTF-8 byte limit as objValName, applied to the default array.
                Dim data As Byte() = utf8.GetBytes(value)
                If data.Length <= 10 Then
                    ' All ten default name bytes are rewritten every time, with NUL after the
                    ' name.
                    For i As Integer = 0 To 9
                        If i < data.Length Then
                            objDefault(i) = data(i)
                        Else
                            objDefault(i) = &H0         'Riempimento con NULL
                        End If
                    Next
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Tipo variabile di ingresso di default
        Public Property objDefType() As Integer
            Get
                ' Byte 10 of the default, widened to Integer.
                Return objDefault(10)
            End Get
            Set(ByVal value As Integer)
                ' Keeps the value within a byte before it is narrowed into the array.
                If value >= &H0 And value < &H100 Then
                    objDefault(10) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Codice  CAN (Campbell API Number) di default
        Public Property objDefCAN() As Integer
            Get
                ' Byte 11 of the default.
                Return objDefault(11)
            End Get
            Set(ByVal value As Integer)
                ' Same 1-23 range as objValCAN.
                If value >= &H1 And value < &H18 Then
                    objDefault(11) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'ObjId variabile di ingresso di default
        Public Property objDefObjID() As Byte()
            Get
                ' Returns a copy of default bytes 12 and 13.
                Dim temp(1) As Byte
                temp(0) = objDefault(12)
                temp(1) = objDefault(13)
                Return temp
            End Get
            Set(ByVal value As Byte())
                ' Needs an array of at least two elements. Only the first two are stored.
                objDefault(12) = value(0)
                objDefault(13) = value(1)
            End Set
        End Property

        'Maschera variabile di ingresso di default
        Public Property objDefMask() As Byte()
            Get
                ' Returns a copy of default bytes 14 and 15.
                Dim temp(1) As Byte
                temp(0) = objDefault(14)
                temp(1) = objDefault(15)
                Return temp
            End Get
            Set(ByVal value As Byte())
                ' Needs at least two elements, like objDefObjID.
                objDefault(14) = value(0)
                objDefault(15) = value(1)
            End Set
        End Property

        'Prescaler variabile di ingresso di default
        Public Property objDefPrescaler() As Integer
            Get
                ' Decodes default bytes 16-18 with the same 24-bit layout as objValPrescaler.
                Dim temp(3) As Byte
                temp(2) = objDefault(16)
                temp(1) = objDefault(17)
                temp(0) = objDefault(18)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Range 0 to &HFFFFFF, stored most significant byte first in bytes 16-18.
                If value >= &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objDefault(16) = temp(2)
                    objDefault(17) = temp(1)
                    objDefault(18) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modificato 21/07/2010
        Public Property objDefBytes() As Byte()
            Get
                ' Returns the live default array, not a copy.
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                ' Length must stay 19, or the offsets 0-18 used above would fall outside the
                ' array.
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Validazione
        Public Function validate() As Boolean
            ' Returns True without checking any byte, so names or CAN codes loaded through
            ' objValBytes are not re-checked here.
            Return True
        End Function
    End Class

    'STRUTTURA CONFIGURAZIONE DIGITALINPUT_Pulses
    Public Class Conf_P_
        ''' <summary>
        ''' The first identifier byte matches Conf_DO_1. The second byte tells the two object types
        ''' apart.
        ''' </summary>
        Private objectId As Byte() = New Byte() {&H13, &H61}
        Private objQualificator As Byte
        ''' <summary>
        ''' The array has 14 bytes. Byte 0 is the measurement type, byte 1 the mode, then four
        ''' 24-bit numbers, most significant byte first, at bytes 2-4, 5-7, 8-10 and 11-13.
        ''' </summary>
        Private objValue As Byte() = New Byte(13) {}    'Valore
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Same 14-byte layout as objValue.
        ''' </summary>
        Private objDefault As Byte() = New Byte(13) {}  'Valore di default

        'Identificativo tipo di oggetto
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore oggetto di tipo INTEGER
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Accepts 0 through 6.
                If value >= &H0 And value < &H7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Tipo di misura
        Public Property objValType() As Byte
            Get
                Return objValue(0)
            End Get
            Set(ByVal value As Byte)
                ' Accepts 0 through 4. validate checks the same range.
                If value >= &H0 And value < &H5 Then
                    objValue(0) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modalità di misura
        Public Property objValMode() As Byte
            Get
                Return objValue(1)
            End Get
            Set(ByVal value As Byte)
                ' Only 0 or 1 is accepted.
                If value >= &H0 And value <= &H1 Then
                    objValue(1) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload
        Public Property objValPStart() As Integer
            Get
                ' Bytes 2-4 are reversed into a zero-topped four-byte buffer. For example,
                ' &H00,&H01,&H00 gives 256.
                Dim temp(3) As Byte
                temp(2) = objValue(2)
                temp(1) = objValue(3)
                temp(0) = objValue(4)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Non-negative and below 2^24, so the number fits the three bytes exactly.
                If value >= &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(2) = temp(2)
                    objValue(3) = temp(1)
                    objValue(4) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload
        Public Property objValPEnd() As Integer
            Get
                ' Bytes 5-7, decoded like objValPStart.
                Dim temp(3) As Byte
                temp(2) = objValue(5)
                temp(1) = objValue(6)
                temp(0) = objValue(7)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same 0 to &HFFFFFF range, written to bytes 5-7.
                If value >= &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(5) = temp(2)
                    objValue(6) = temp(1)
                    objValue(7) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload
        Public Property objValPLow() As Integer
            Get
                ' Bytes 8-10, decoded like objValPStart.
                Dim temp(3) As Byte
                temp(2) = objValue(8)
                temp(1) = objValue(9)
                temp(0) = objValue(10)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same range, written to bytes 8-10.
                If value >= &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(8) = temp(2)
                    objValue(9) = temp(1)
                    objValue(10) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload
        Public Property objValPHigh() As Integer
            Get
                ' Bytes 11-13, the last three bytes of the array.
                Dim temp(3) As Byte
                temp(2) = objValue(11)
                temp(1) = objValue(12)
                temp(0) = objValue(13)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same range, written to bytes 11-13.
                If value >= &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(11) = temp(2)
                    objValue(12) = temp(1)
                    objValue(13) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modificato 21/07/2010
        Public Property objValBytes() As Byte()
            Get
                ' Returns the live 14-byte array.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Length must stay 14. Field checks are skipped, which is why validate re-checks
                ' bytes 0 and 1.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Tipo di accesso all'oggetto
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= &H0 And value < &H100 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Tipo di misura di default
        Public Property objDefType() As Byte
            Get
                ' Default measurement type at byte 0.
                Return objDefault(0)
            End Get
            Set(ByVal value As Byte)
                ' Same 0-4 range as objValType.
                If value >= &H0 And value < &H5 Then
                    objDefault(0) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modalità di misura di default
        Public Property objDefMode() As Byte
            Get
                Return objDefault(1)
            End Get
            Set(ByVal value As Byte)
                ' Only 0 or 1, as for objValMode.
                If value >= &H0 And value <= &H1 Then
                    objDefault(1) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload di default
        Public Property objDefPStart() As Integer
            Get
                ' Default bytes 2-4, decoded as in objValPStart.
                Dim temp(3) As Byte
                temp(2) = objDefault(2)
                temp(1) = objDefault(3)
                temp(0) = objDefault(4)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same 24-bit range as the value counterpart.
                If value >= &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objDefault(2) = temp(2)
                    objDefault(3) = temp(1)
                    objDefault(4) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload di default
        Public Property objDefPEnd() As Integer
            Get
                ' Default bytes 5-7.
                Dim temp(3) As Byte
                temp(2) = objDefault(5)
                temp(1) = objDefault(6)
                temp(0) = objDefault(7)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Written to default bytes 5-7.
                If value >= &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objDefault(5) = temp(2)
                    objDefault(6) = temp(1)
                    objDefault(7) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload di default
        Public Property objDefPLow() As Integer
            Get
                ' Default bytes 8-10.
                Dim temp(3) As Byte
                temp(2) = objDefault(8)
                temp(1) = objDefault(9)
                temp(0) = objDefault(10)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Written to default bytes 8-10.
                If value >= &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objDefault(8) = temp(2)
                    objDefault(9) = temp(1)
                    objDefault(10) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload di default
        Public Property objDefPHigh() As Integer
            Get
                ' Default bytes 11-13.
                Dim temp(3) As Byte
                temp(2) = objDefault(11)
                temp(1) = objDefault(12)
                temp(0) = objDefault(13)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Written to default bytes 11-13.
                If value >= &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objDefault(11) = temp(2)
                    objDefault(12) = temp(1)
                    objDefault(13) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modificato 21/07/2010
        Public Property objDefBytes() As Byte()
            Get
                ' Returns the live default array.
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                ' Length must stay 14.
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Validazione
        Public Function validate() As Boolean
            ' Only bytes 0 and 1 can hold values that their setters refuse. Every byte pattern in
            ' the four 24-bit fields decodes to a number in the allowed range. Checking type 0-4
            ' and mode 0-1 therefore covers arrays loaded through objValBytes. The default array
            ' is not checked.
            If objValue(0) >= &H0 And objValue(0) <= &H4 And _
                objValue(1) >= &H0 And objValue(1) <= &H1 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    'STRUTTURA CONFIGURAZIONE DIGITALINPUT_Times
    Public Class Conf_T_
        ''' <summary>
        ''' The second identifier byte sets this object apart from Conf_P_.
        ''' </summary>
        Private objectId As Byte() = New Byte() {&H13, &H62}
        Private objQualificator As Byte
        ''' <summary>
        ''' The array has 13 bytes. Byte 0 is the channel, followed by four 24-bit numbers, most
        ''' significant byte first, at bytes 1-3, 4-6, 7-9 and 10-12.
        ''' </summary>
        Private objValue As Byte() = New Byte(12) {}    'Valore
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Same 13-byte layout as objValue.
        ''' </summary>
        Private objDefault As Byte() = New Byte(12) {}  'Valore di default

        'Identificativo tipo di oggetto
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore oggetto di tipo INTEGER
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Accepts 0 through 6.
                If value >= &H0 And value < &H7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Canale associato alla misura di ingresso
        Public Property objValType() As Byte
            Get
                Return objValue(0)
            End Get
            Set(ByVal value As Byte)
                ' Channel values 0 through 6 are accepted. validate checks the same range.
                If value >= &H0 And value < &H7 Then
                    objValue(0) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload
        Public Property objValTStart() As Integer
            Get
                ' The top byte of the buffer stays zero, so the result is always 0 to 16777215,
                ' even for values written as negative numbers.
                Dim temp(3) As Byte
                temp(2) = objValue(1)
                temp(1) = objValue(2)
                temp(0) = objValue(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' The setter accepts -&H800000 up to &HFFFFFF, but only the three low-order bytes
                ' are kept. A value of -1 is stored as &HFF,&HFF,&HFF and reads back as 16777215.
                ' -&H800000 is stored as &H80,0,0 and reads back as 8388608.
                If value >= -&H800000 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(1) = temp(2)
                    objValue(2) = temp(1)
                    objValue(3) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload
        Public Property objValTEnd() As Integer
            Get
                ' Bytes 4-6, decoded like objValTStart and likewise never negative.
                Dim temp(3) As Byte
                temp(2) = objValue(4)
                temp(1) = objValue(5)
                temp(0) = objValue(6)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same range and three-byte truncation as objValTStart, written to bytes 4-6.
                If value >= -&H800000 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(4) = temp(2)
                    objValue(5) = temp(1)
                    objValue(6) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload
        Public Property objValTLow() As Integer
            Get
                ' Bytes 7-9, decoded like objValTStart.
                Dim temp(3) As Byte
                temp(2) = objValue(7)
                temp(1) = objValue(8)
                temp(0) = objValue(9)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Written to bytes 7-9 with the same truncation.
                If value >= -&H800000 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(7) = temp(2)
                    objValue(8) = temp(1)
                    objValue(9) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload
        Public Property objValTHigh() As Integer
            Get
                ' Bytes 10-12, the end of the array.
                Dim temp(3) As Byte
                temp(2) = objValue(10)
                temp(1) = objValue(11)
                temp(0) = objValue(12)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Written to bytes 10-12 with the same truncation.
                If value >= -&H800000 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(10) = temp(2)
                    objValue(11) = temp(1)
                    objValue(12) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modificato 21/07/2010
        Public Property objValBytes() As Byte()
            Get
                ' Returns the live 13-byte array.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Length must stay 13. Field checks are skipped, and validate re-checks byte 0.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Tipo di accesso all'oggetto
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= &H0 And value < &H100 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Canale associato alla misura di ingresso
        Public Property objDefType() As Byte
            Get
                Return objDefault(0)
            End Get
            Set(ByVal value As Byte)
                ' Same 0-6 channel range as objValType.
                If value >= &H0 And value < &H7 Then
                    objDefault(0) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload di default
        Public Property objDefTStart() As Integer
            Get
                ' Default bytes 1-3, read back as 0 to 16777215.
                Dim temp(3) As Byte
                temp(2) = objDefault(1)
                temp(1) = objDefault(2)
                temp(0) = objDefault(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Negative inputs are kept as their three low-order bytes, as in objValTStart.
                If value >= -&H800000 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objDefault(1) = temp(2)
                    objDefault(2) = temp(1)
                    objDefault(3) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload di default
        Public Property objDefTEnd() As Integer
            Get
                ' Default bytes 4-6.
                Dim temp(3) As Byte
                temp(2) = objDefault(4)
                temp(1) = objDefault(5)
                temp(0) = objDefault(6)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Written to default bytes 4-6.
                If value >= -&H800000 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objDefault(4) = temp(2)
                    objDefault(5) = temp(1)
                    objDefault(6) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload di default
        Public Property objDefTLow() As Integer
            Get
                ' Default bytes 7-9.
                Dim temp(3) As Byte
                temp(2) = objDefault(7)
                temp(1) = objDefault(8)
                temp(0) = objDefault(9)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Written to default bytes 7-9.
                If value >= -&H800000 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objDefault(7) = temp(2)
                    objDefault(8) = temp(1)
                    objDefault(9) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore di preload di default
        Public Property objDefTHigh() As Integer
            Get
                ' Default bytes 10-12.
                Dim temp(3) As Byte
                temp(2) = objDefault(10)
                temp(1) = objDefault(11)
                temp(0) = objDefault(12)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Written to default bytes 10-12.
                If value >= -&H800000 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objDefault(10) = temp(2)
                    objDefault(11) = temp(1)
                    objDefault(12) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modificato 21/07/2010
        Public Property objDefBytes() As Byte()
            Get
                ' Returns the live default array.
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                ' Length must stay 13.
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Validazione
        Public Function validate() As Boolean
            ' Only the channel byte is checked. Every pattern in the 24-bit fields decodes to an
            ' allowed number, and the default array is not inspected.
            If objValue(0) >= &H0 And objValue(0) <= &H6 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    'STRUTTURA CONFIGURAZIONE IMPULSIVE_Vm
    Public Class Imp_Vm
        ''' <summary>
        ''' Type identifier for this three-byte object.
        ''' </summary>
        Private objectId As Byte() = New Byte() {&H13, &H71}
        ''' <summary>
        ''' Starts at 0, meaning no scaling. validate uses it as a power-of-ten divisor.
        ''' </summary>
        Private objQualificator As Byte = 0     'qualificatore
        ''' <summary>
        ''' A three-byte unsigned number, most significant byte first. It starts at zero, which
        ''' validate rejects until a value is set.
        ''' </summary>
        Private objValue As Byte() = New Byte(2) {}     'Valore
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' These default bytes decode to 1 through objDef, the smallest value the setters accept.
        ''' </summary>
        Private objDefault As Byte() = New Byte() {0, 0, 1}     'Valore di default

        'Identificativo tipo di oggetto
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore oggetto di tipo INTEGER
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= &H0 And value < &H7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore di configurazione
        Public Property objVal() As Integer
            Get
                ' Same 24-bit decoding as elsewhere. For example, bytes &H00,&H03,&HE8 return
                ' 1000.
                Dim temp(3) As Byte
                temp(2) = objValue(0)
                temp(1) = objValue(1)
                temp(0) = objValue(2)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' The lower bound is strict, so zero is refused along with negatives. Accepted
                ' values run from 1 to &HFFFFFF.
                If value > &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(CInt(value))
                    objValue(0) = temp(2)
                    objValue(1) = temp(1)
                    objValue(2) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modificato 21/07/2010
        Public Property objValBytes() As Byte()
            Get
                ' Returns the live three-byte array.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' A replacement must have exactly three bytes. An all-zero array passes here but
                ' fails validate.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Tipo di accesso all'oggetto
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= &H0 And value < &H100 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore di default
        Public Property objDef() As Integer
            Get
                ' With the initial default {0,0,1}, the buffer is {1,0,0,0}, which returns 1.
                Dim temp(3) As Byte
                temp(2) = objDefault(0)
                temp(1) = objDefault(1)
                temp(0) = objDefault(2)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same 1 to &HFFFFFF range as objVal.
                If value > &H0 And value < &H1000000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(CInt(value))
                    objDefault(0) = temp(2)
                    objDefault(1) = temp(1)
                    objDefault(2) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Modificato 21/07/2010
        Public Property objDefBytes() As Byte()
            Get
                ' Returns the live default array.
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                ' Length must stay three.
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Validazione
        Public Function validate() As Boolean
            'Vm è un intero senza segno: verifico che sia maggiore di 0
            Dim temp(3) As Byte
            temp(2) = objValue(0)
            temp(1) = objValue(1)
            temp(0) = objValue(2)
            ' Rebuilds the raw number with arithmetic instead of BitConverter. The largest result,
            ' 16777215, fits easily in an Integer.
            Dim value As Integer = CInt(objValue(0) * &H10000 + objValue(1) * &H100 + objValue(2))
            ' Masking with 7 keeps the exponent between 0 and 7, so the divisor is always a
            ' positive power of ten. For example, raw 150 with qualifier 2 gives 1.5.
            Dim dvalue As Double = value / (10 ^ (objQualificator And 7))
            ' Because the divisor is positive, the result is True exactly when at least one of the
            ' three value bytes is non-zero.
            If dvalue > 0 Then
                'Valori ok
                Return True
            Else
                'Valori error
                Return False
            End If
        End Function
    End Class

    'MODELLO CORRENTE PUNTO DI MISURA
    Partial Public Class PT_cor
        ''' <summary>
        ''' Type identifier for this measuring-point model.
        ''' </summary>
        Private objectId As Byte() = New Byte() {&H17, &H0}
        Private objQualificator As Byte
        ''' <summary>
        ''' The array has 73 bytes. The accessors here map byte 0 to enable, bytes 1-2 to the point
        ''' ID (most significant byte first), bytes 3-5 to start year, month and day, and byte 6 to
        ''' the FTD code.
        ''' </summary>
        Private objValue As Byte() = New Byte(72) {}    'Valore
        ''' <summary>
        ''' Starts at &amp;HF. objAcc is not declared in this class body.
        ''' </summary>
        Private objAccess As Byte = &HF 'Visibile, Leggibile, Scrivibile, Scrivibile sempre
        ''' <summary>
        ''' Same 73-byte size as objValue.
        ''' </summary>
        Private objDefault As Byte() = New Byte(72) {}  'Valore di default

        'Identificativo tipo di oggetto
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore tipo punto di misura
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Any byte is accepted here, unlike the 0-6 qualifier range in the other classes.
                If value >= &H0 And value < &H100 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Abilitazione
        Public Property objValAbil() As Integer
            Get
                Return objValue(0)
            End Get
            Set(ByVal value As Integer)
                ' Enable flag, 0 or 1 only.
                If value >= &H0 And value <= &H1 Then
                    objValue(0) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Qualificatore oggetto di tipo WORD
        Public Property objValID_PT() As Integer
            Get
                ' Bytes 1 and 2 form a 16-bit ID, most significant byte first. For example,
                ' &H01,&H2C returns 300.
                Dim temp(3) As Byte
                temp(1) = objValue(1)
                temp(0) = objValue(2)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Range 0 to 65535. Only the two low-order bytes of GetBytes are stored.
                If value >= &H0 And value < &H10000 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(1) = temp(1)
                    objValue(2) = temp(0)
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Anno di inizio misura
        Public Property objValStartYear() As Integer
            Get
                Return objValue(3)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 0 through 99 (&H63).
                If value >= &H0 And value <= &H63 Then
                    objValue(3) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Mese di inizio misura
        Public Property objValStartMonth() As Integer
            Get
                Return objValue(4)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 0 through 12, so 0 is allowed as well as the twelve months.
                If value >= &H0 And value <= &HC Then
                    objValue(4) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Giorno di inizio misura
        Public Property objValStartDay() As Integer
            Get
                Return objValue(5)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 0 through 31 with no check against the month, so day 31 with month 2 is
                ' stored.
                If value >= &H0 And value <= &H1F Then
                    objValue(5) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Fine testo disponibile
        Public Property objValFTD() As Integer
            Get
                Return objValue(6)
            End Get
            Set(ByVal value As Integer)
                ' Only 1, 2 or 3. Zero is refused, even though a fresh array holds 0 here until
                ' the property is set.
                If value >= &H1 And value <= &H3 Then
                    objValue(6) = value
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property

    End Class

End Class
