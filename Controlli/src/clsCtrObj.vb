' Defines a set of parameter objects as nested classes. Each holds a fixed two-byte id, a
' qualificator, an access byte, and a current value and a default value stored as byte arrays with
' the most significant byte first. Integer properties pack a value below 2^24 into three bytes and
' unpack it by reversing those bytes into a little-endian buffer for BitConverter. Byte-array
' properties expose and replace the raw arrays whole. validate divides the stored magnitude by ten
' to the power of the qualificator and checks the result against a ceiling set per class, so
' objQlf should be set before validate is called. The last two classes add time bytes after the
' three magnitude bytes, and every setter rejects out-of-range input by throwing
' ApplicationException with one of the shared messages.
Partial Public Class clsCtrObj
    ''' <summary>
    ''' Shared messages thrown by the setters of every nested class below. They are typed Object, so
    ''' each is converted to String where it is passed to the ApplicationException constructor.
    ''' Assigning a new value at run time changes the message for all classes at once.
    ''' </summary>
    Public Shared CTR_error_Qualificator_not_allowed As Object = "Invalid Qualificator value (must be from 0 to 6)"
    ''' <summary>
    ''' Thrown only by the objAcc setters.
    ''' </summary>
    Public Shared CTR_error_access_not_allowed As Object = "Invalid access value"
    ''' <summary>
    ''' Thrown for rejected values, defaults, byte-array lengths and time fields alike, so the
    ''' message alone does not tell which property refused the input.
    ''' </summary>
    Public Shared CTR_error_value_not_allowed As Object = "Invalid value for selected object"
    'definizione degli oggetti necessari------------------------------------------------------------------------------------------------------------------------------------------
    '*** TRIFASE ***
    Public Class Qm_15
        'Energia Tariffa
        Private objectId() As Byte = {&H1, &H1}
        ''' <summary>
        ''' Scale exponent for validate: the stored integer is divided by 10 raised to this value.
        ''' It starts at 0, and the setter keeps it between 0 and 6.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Current value as three bytes with the most significant byte first, starting as 00 00 00.
        ''' objVal packs and unpacks it, and objValBytes hands out or replaces the array itself.
        ''' </summary>
        Private objValue(2) As Byte
        ''' <summary>
        ''' Access byte, starting at &amp;HF. Being private, it is read and written only through
        ''' objAcc.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default value, with the same three-byte layout as objValue, handled by objDef and
        ''' objDefBytes.
        ''' </summary>
        Private objDefault(2) As Byte

        ''' <summary>
        ''' Returns the internal id array itself rather than a copy, so a caller that writes into
        ''' the returned array changes this object's id.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ''' <summary>
        ''' The setter accepts 0 through 6, and 7 or more throws the qualificator message. The lower
        ''' test is always met for a Byte.
        ''' </summary>
        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal valore As Byte)
                If valore >= CByte(0) And valore < CByte(7) Then
                    objQualificator = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                ' Builds a four-byte little-endian buffer: the stored bytes go in reversed order
                ' and the top byte stays 0, so the result is never negative. Example: stored 01 23
                ' 45 becomes 45 23 01 00, which BitConverter reads as 74565 on a little-endian
                ' host.
                Dim newval(3) As Byte
                newval(2) = objValue(0)
                newval(1) = objValue(1)
                newval(0) = objValue(2)
                Return BitConverter.ToInt32(newval, 0)
            End Get
            Set(ByVal valore As Integer)
                ' The limit 16777216 is 2^24, the first value that no longer fits in three bytes,
                ' and negative values are refused too. Example: 16777215 is stored as FF FF FF.
                If valore >= CInt(0) And valore < CInt(16777216) Then
                    ' On a little-endian host GetBytes returns the low byte first, so app(0) is
                    ' the least significant byte. app(3) is always 0 after the range check and is
                    ' dropped, and the three copies below reverse the order into objValue.
                    Dim app() As Byte = BitConverter.GetBytes(valore)
                    objValue(0) = app(2)
                    objValue(1) = app(1)
                    objValue(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                ' Returns the live array, not a copy, so edits made by the caller go straight into
                ' the stored value.
                Return objValue
            End Get
            Set(ByVal valore() As Byte)
                ' Only the length is checked, three bytes here. The caller's array reference is
                ' stored as is, so later edits to it by the caller change this object. Passing
                ' Nothing fails on .Length with a NullReferenceException rather than with the
                ' value message.
                If valore.Length = objValue.Length Then
                    objValue = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal valore As Byte)
                ' Every Byte lies in 0 to 255, so any value that arrives as a Byte is stored.
                If valore >= CInt(0) And valore < CInt(256) Then
                    objAccess = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses the same unpacking as objVal, applied to the default array.
        ''' </summary>
        Property objDef() As Integer
            Get
                Dim newdef(3) As Byte
                newdef(2) = objDefault(0)
                newdef(1) = objDefault(1)
                newdef(0) = objDefault(2)
                Return BitConverter.ToInt32(newdef, 0)
            End Get
            Set(ByVal valdef As Integer)
                ' Same 2^24 ceiling as objVal. Example: 1000 is stored as 00 03 E8.
                If valdef >= CInt(0) And valdef < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valdef)
                    objDefault(0) = app(2)
                    objDefault(1) = app(1)
                    objDefault(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal valdef() As Byte)
                ' The length must equal three. The array reference is kept, not copied, exactly as
                ' objValBytes does.
                If valdef.Length = objDefault.Length Then
                    objDefault = valdef
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns True when the stored integer, scaled down by 10^qualificator, lies between 0 and
        ''' 99999 inclusive. The result depends on objQlf, so set it before calling; the default
        ''' value is not checked.
        ''' </summary>
        Function validate() As Boolean
            Dim newvalue(3) As Byte
            newvalue(2) = objValue(0)
            newvalue(1) = objValue(1)
            newvalue(0) = objValue(2)
            ' And &H7 keeps the exponent within 0 to 7. Example: raw 123456 with qualificator 3
            ' gives 123.456 and is accepted. Raw 16777215 with qualificator 0 exceeds 99999 and is
            ' rejected, but with qualificator 3 it becomes 16777.215 and passes.
            Dim virgola As Double = BitConverter.ToInt32(newvalue, 0) / Math.Pow(10, objQualificator And &H7)
            ' The lower bound always holds, because the unpacked integer has a zero top byte and
            ' cannot be negative.
            If (((virgola) >= CDbl(0)) And ((virgola) <= CDbl(99999))) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Same fields, properties and rules as Qm_15, with id bytes 01 02 and the same 0 to 99999
    ''' inclusive ceiling in validate.
    ''' </summary>
    Public Class Qm_1h
        'Fascia 1 ciclica
        Private objectId() As Byte = {&H1, &H2}
        ''' <summary>
        ''' Each instance keeps its own qualificator, so setting it on a Qm_15 has no effect here.
        ''' </summary>
        Private objQualificator As Byte
        Private objValue(2) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(2) As Byte

        ''' <summary>
        ''' As in Qm_15, callers receive the id array by reference.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal valore As Byte)
                ' Same 0 to 6 rule as every other qualificator setter in this class family.
                If valore >= CByte(0) And valore < CByte(7) Then
                    objQualificator = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                Dim newval(3) As Byte
                newval(2) = objValue(0)
                newval(1) = objValue(1)
                newval(0) = objValue(2)
                ' The unpacking works because newval(3) is left at 0. Writing anything there would
                ' add a fourth, most significant byte and could make the result negative.
                Return BitConverter.ToInt32(newval, 0)
            End Get
            Set(ByVal valore As Integer)
                ' Example: 65536 is stored as 01 00 00, while 16777216 throws.
                If valore >= CInt(0) And valore < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valore)
                    objValue(0) = app(2)
                    objValue(1) = app(1)
                    objValue(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal valore() As Byte)
                ' A longer or shorter array is refused, which keeps the fixed indices 0 to 2 used
                ' by objVal and validate valid.
                If valore.Length = objValue.Length Then
                    objValue = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal valore As Byte)
                If valore >= CInt(0) And valore < CInt(256) Then
                    objAccess = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Property objDef() As Integer
            Get
                Dim newdef(3) As Byte
                newdef(2) = objDefault(0)
                newdef(1) = objDefault(1)
                newdef(0) = objDefault(2)
                Return BitConverter.ToInt32(newdef, 0)
            End Get
            Set(ByVal valdef As Integer)
                ' The default is only range-checked here, and validate never looks at it.
                If valdef >= CInt(0) And valdef < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valdef)
                    objDefault(0) = app(2)
                    objDefault(1) = app(1)
                    objDefault(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal valdef() As Byte)
                If valdef.Length = objDefault.Length Then
                    objDefault = valdef
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Function validate() As Boolean
            Dim newvalue(3) As Byte
            newvalue(2) = objValue(0)
            newvalue(1) = objValue(1)
            newvalue(0) = objValue(2)
            ' Example: raw 9999900 with qualificator 2 gives 99999.0 and passes. With qualificator
            ' 1 it gives 999990 and fails.
            Dim virgola As Double = BitConverter.ToInt32(newvalue, 0) / Math.Pow(10, objQualificator And &H7)
            If (((virgola) >= CDbl(0)) And ((virgola) <= CDbl(99999))) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Id 01 13. It has the same three-byte layout as Qm_15, but validate allows values up to
    ''' 9999999.
    ''' </summary>
    Public Class Vm_g
        'Tensione
        Private objectId() As Byte = {&H1, &H13}
        Private objQualificator As Byte
        ''' <summary>
        ''' Magnitude bytes, with the most significant byte first, exactly as in Qm_15.
        ''' </summary>
        Private objValue(2) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(2) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal valore As Byte)
                ' The qualificator is still limited to 0 through 6, even though this class has a
                ' wider validate ceiling.
                If valore >= CByte(0) And valore < CByte(7) Then
                    objQualificator = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                Dim newval(3) As Byte
                newval(2) = objValue(0)
                newval(1) = objValue(1)
                newval(0) = objValue(2)
                Return BitConverter.ToInt32(newval, 0)
            End Get
            Set(ByVal valore As Integer)
                ' The same 2^24 limit applies, so the largest storable raw value, 16777215,
                ' exceeds this class's validate ceiling only at qualificator 0.
                If valore >= CInt(0) And valore < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valore)
                    objValue(0) = app(2)
                    objValue(1) = app(1)
                    objValue(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal valore() As Byte)
                ' The array must be exactly three bytes long, and the caller's array becomes the
                ' stored one.
                If valore.Length = objValue.Length Then
                    objValue = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal valore As Byte)
                If valore >= CInt(0) And valore < CInt(256) Then
                    objAccess = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Property objDef() As Integer
            Get
                Dim newdef(3) As Byte
                newdef(2) = objDefault(0)
                newdef(1) = objDefault(1)
                newdef(0) = objDefault(2)
                Return BitConverter.ToInt32(newdef, 0)
            End Get
            Set(ByVal valdef As Integer)
                If valdef >= CInt(0) And valdef < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valdef)
                    objDefault(0) = app(2)
                    objDefault(1) = app(1)
                    objDefault(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal valdef() As Byte)
                If valdef.Length = objDefault.Length Then
                    objDefault = valdef
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' The ceiling here is 9999999 inclusive, a hundred times that of Qm_15.
        ''' </summary>
        Function validate() As Boolean
            Dim newvalue(3) As Byte
            newvalue(2) = objValue(0)
            newvalue(1) = objValue(1)
            newvalue(0) = objValue(2)
            ' For a nonnegative three-byte value only qualificator 0 can fail, because
            ' qualificator 1 gives at most 1677721.5. Example: raw 10000000 fails with
            ' qualificator 0 but gives 1000000 and passes with qualificator 1.
            Dim virgola As Double = BitConverter.ToInt32(newvalue, 0) / Math.Pow(10, objQualificator And &H7)
            ' Both bounds are inclusive, so exactly 9999999 passes.
            If (((virgola) >= CDbl(0)) And ((virgola) <= CDbl(9999999))) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    '*** TRIFASE ***
    Public Class Qb_15
        'Energia Tariffa
        Private objectId() As Byte = {&H1, &H21}
        ''' <summary>
        ''' Qb_15 has id 01 21 and otherwise repeats the fields of Qm_15. Only its validate ceiling,
        ''' 999999, differs.
        ''' </summary>
        Private objQualificator As Byte
        Private objValue(2) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(2) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal valore As Byte)
                If valore >= CByte(0) And valore < CByte(7) Then
                    objQualificator = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                ' Same reversed-byte unpacking as Qm_15, yielding 0 to 16777215.
                Dim newval(3) As Byte
                newval(2) = objValue(0)
                newval(1) = objValue(1)
                newval(0) = objValue(2)
                Return BitConverter.ToInt32(newval, 0)
            End Get
            Set(ByVal valore As Integer)
                ' Values from 0 to 16777215 are accepted, and anything else throws the value
                ' message.
                If valore >= CInt(0) And valore < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valore)
                    objValue(0) = app(2)
                    objValue(1) = app(1)
                    objValue(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal valore() As Byte)
                ' Length check only; the incoming array replaces the stored one by reference.
                If valore.Length = objValue.Length Then
                    objValue = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal valore As Byte)
                If valore >= CInt(0) And valore < CInt(256) Then
                    objAccess = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Property objDef() As Integer
            Get
                Dim newdef(3) As Byte
                newdef(2) = objDefault(0)
                newdef(1) = objDefault(1)
                newdef(0) = objDefault(2)
                Return BitConverter.ToInt32(newdef, 0)
            End Get
            Set(ByVal valdef As Integer)
                ' The default follows the same range as the value.
                If valdef >= CInt(0) And valdef < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valdef)
                    objDefault(0) = app(2)
                    objDefault(1) = app(1)
                    objDefault(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal valdef() As Byte)
                If valdef.Length = objDefault.Length Then
                    objDefault = valdef
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns True only when the scaled value lies in 0 to 999999 inclusive.
        ''' </summary>
        Function validate() As Boolean
            Dim newvalue(3) As Byte
            newvalue(2) = objValue(0)
            newvalue(1) = objValue(1)
            newvalue(0) = objValue(2)
            ' Example: raw 16777215 fails at qualificator 0 and at qualificator 1 (1677721.5), but
            ' passes at 2 (167772.15).
            Dim virgola As Double = BitConverter.ToInt32(newvalue, 0) / Math.Pow(10, objQualificator And &H7)
            If (((virgola) >= CDbl(0)) And ((virgola) <= CDbl(999999))) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Id 01 22. Its behaviour is identical to Qb_15, including the 999999 ceiling in validate.
    ''' </summary>
    Public Class Qb_h
        'Fascia 1 ciclica
        Private objectId() As Byte = {&H1, &H22}
        Private objQualificator As Byte
        Private objValue(2) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(2) As Byte

        ''' <summary>
        ''' Returns the shared id array; writing into it alters this instance's id.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal valore As Byte)
                ' Qualificators of 7 or more throw before the field is touched, so the old value
                ' survives a failed set.
                If valore >= CByte(0) And valore < CByte(7) Then
                    objQualificator = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                Dim newval(3) As Byte
                newval(2) = objValue(0)
                newval(1) = objValue(1)
                newval(0) = objValue(2)
                Return BitConverter.ToInt32(newval, 0)
            End Get
            Set(ByVal valore As Integer)
                ' A rejected value leaves all three stored bytes unchanged, because the range
                ' check runs before any byte is written.
                If valore >= CInt(0) And valore < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valore)
                    objValue(0) = app(2)
                    objValue(1) = app(1)
                    objValue(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal valore() As Byte)
                ' Replacing the array discards the previous one, and any reference a caller held
                ' to the old array no longer affects this object.
                If valore.Length = objValue.Length Then
                    objValue = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal valore As Byte)
                If valore >= CInt(0) And valore < CInt(256) Then
                    objAccess = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Property objDef() As Integer
            Get
                Dim newdef(3) As Byte
                newdef(2) = objDefault(0)
                newdef(1) = objDefault(1)
                newdef(0) = objDefault(2)
                Return BitConverter.ToInt32(newdef, 0)
            End Get
            Set(ByVal valdef As Integer)
                ' Example: 999999 is stored as 0F 42 3F.
                If valdef >= CInt(0) And valdef < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valdef)
                    objDefault(0) = app(2)
                    objDefault(1) = app(1)
                    objDefault(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal valdef() As Byte)
                If valdef.Length = objDefault.Length Then
                    objDefault = valdef
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Function validate() As Boolean
            Dim newvalue(3) As Byte
            newvalue(2) = objValue(0)
            newvalue(1) = objValue(1)
            newvalue(0) = objValue(2)
            ' Example: raw 5000000 with qualificator 1 gives 500000 and passes; with qualificator
            ' 0 it fails.
            Dim virgola As Double = BitConverter.ToInt32(newvalue, 0) / Math.Pow(10, objQualificator And &H7)
            If (((virgola) >= CDbl(0)) And ((virgola) <= CDbl(999999))) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Id 01 23. It behaves the same as Qb_15 and Qb_h, with the same 999999 ceiling.
    ''' </summary>
    Public Class Qbc
        'Fascia 1 ciclica
        Private objectId() As Byte = {&H1, &H23}
        Private objQualificator As Byte
        Private objValue(2) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(2) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal valore As Byte)
                ' Same 0 to 6 rule as the other classes.
                If valore >= CByte(0) And valore < CByte(7) Then
                    objQualificator = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                Dim newval(3) As Byte
                newval(2) = objValue(0)
                newval(1) = objValue(1)
                newval(0) = objValue(2)
                Return BitConverter.ToInt32(newval, 0)
            End Get
            Set(ByVal valore As Integer)
                ' Example: 256 is stored as 00 01 00.
                If valore >= CInt(0) And valore < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valore)
                    objValue(0) = app(2)
                    objValue(1) = app(1)
                    objValue(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal valore() As Byte)
                ' Only three-byte arrays are accepted.
                If valore.Length = objValue.Length Then
                    objValue = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal valore As Byte)
                If valore >= CInt(0) And valore < CInt(256) Then
                    objAccess = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Property objDef() As Integer
            Get
                Dim newdef(3) As Byte
                newdef(2) = objDefault(0)
                newdef(1) = objDefault(1)
                newdef(0) = objDefault(2)
                Return BitConverter.ToInt32(newdef, 0)
            End Get
            Set(ByVal valdef As Integer)
                If valdef >= CInt(0) And valdef < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valdef)
                    objDefault(0) = app(2)
                    objDefault(1) = app(1)
                    objDefault(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal valdef() As Byte)
                ' Length must be three, and the reference is stored without copying.
                If valdef.Length = objDefault.Length Then
                    objDefault = valdef
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Function validate() As Boolean
            Dim newvalue(3) As Byte
            newvalue(2) = objValue(0)
            newvalue(1) = objValue(1)
            newvalue(0) = objValue(2)
            ' Example: raw 123456 with qualificator 0 gives 123456 and passes.
            Dim virgola As Double = BitConverter.ToInt32(newvalue, 0) / Math.Pow(10, objQualificator And &H7)
            If (((virgola) >= CDbl(0)) And ((virgola) <= CDbl(999999))) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Id 01 33. It has the same layout as Vm_g, but its validate upper test is strict.
    ''' </summary>
    Public Class Vb_g
        'Tensione
        Private objectId() As Byte = {&H1, &H33}
        Private objQualificator As Byte
        Private objValue(2) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(2) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal valore As Byte)
                ' The qualificator follows the same 0 to 6 rule.
                If valore >= CByte(0) And valore < CByte(7) Then
                    objQualificator = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                Dim newval(3) As Byte
                newval(2) = objValue(0)
                newval(1) = objValue(1)
                newval(0) = objValue(2)
                Return BitConverter.ToInt32(newval, 0)
            End Get
            Set(ByVal valore As Integer)
                ' The value must fit in three bytes, from 0 to 16777215.
                If valore >= CInt(0) And valore < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valore)
                    objValue(0) = app(2)
                    objValue(1) = app(1)
                    objValue(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal valore() As Byte)
                ' The array must be three bytes long, and it is kept by reference.
                If valore.Length = objValue.Length Then
                    objValue = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal valore As Byte)
                If valore >= CInt(0) And valore < CInt(256) Then
                    objAccess = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Property objDef() As Integer
            Get
                Dim newdef(3) As Byte
                newdef(2) = objDefault(0)
                newdef(1) = objDefault(1)
                newdef(0) = objDefault(2)
                Return BitConverter.ToInt32(newdef, 0)
            End Get
            Set(ByVal valdef As Integer)
                If valdef >= CInt(0) And valdef < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valdef)
                    objDefault(0) = app(2)
                    objDefault(1) = app(1)
                    objDefault(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal valdef() As Byte)
                If valdef.Length = objDefault.Length Then
                    objDefault = valdef
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Function validate() As Boolean
            Dim newvalue(3) As Byte
            newvalue(2) = objValue(0)
            newvalue(1) = objValue(1)
            newvalue(0) = objValue(2)
            Dim virgola As Double = BitConverter.ToInt32(newvalue, 0) / Math.Pow(10, objQualificator And &H7)
            ' The upper test here is strict, so raw 9999999 with qualificator 0 fails, whereas
            ' Vm_g accepts it. Raw 99999990 cannot occur, so qualificators of 1 or more always
            ' pass.
            If (((virgola) >= CDbl(0)) And ((virgola) < CDbl(9999999))) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Id 01 93. The value and the default are five bytes: indices 0 to 2 hold the three-byte
    ''' magnitude as in the other classes, index 3 holds an hour and index 4 a minute.
    ''' </summary>
    Public Class Qcm_max_g
        'Max 3 fasi ciclica
        Private objectId() As Byte = {&H1, &H93}
        Private objQualificator As Byte
        ''' <summary>
        ''' Five bytes: magnitude in indices 0 to 2, hour in index 3, minute in index 4.
        ''' </summary>
        Private objValue(4) As Byte
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' The default uses the same five-byte layout as the value.
        ''' </summary>
        Private objDefault(4) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal valore As Byte)
                If valore >= CByte(0) And valore < CByte(7) Then
                    objQualificator = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                ' Reads only indices 0 to 2, so the time bytes do not affect the integer.
                Dim newval(3) As Byte
                newval(2) = objValue(0)
                newval(1) = objValue(1)
                newval(0) = objValue(2)
                Return BitConverter.ToInt32(newval, 0)
            End Get
            Set(ByVal valore As Integer)
                ' Writes indices 0 to 2 only, leaving the hour and minute as they were.
                If valore >= CInt(0) And valore < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valore)
                    objValue(0) = app(2)
                    objValue(1) = app(1)
                    objValue(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Hour from 0 to 23, stored in byte 3. The Integer is narrowed to Byte on store, which
        ''' cannot overflow after the range check.
        ''' </summary>
        Property objValHour() As Integer
            Get
                Return objValue(3)
            End Get
            Set(ByVal valore As Integer)
                If valore >= CInt(0) And valore < CInt(24) Then
                    objValue(3) = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Minute from 0 to 59, stored in byte 4.
        ''' </summary>
        Property objValMinute() As Integer
            Get
                Return objValue(4)
            End Get
            Set(ByVal valore As Integer)
                If valore >= CInt(0) And valore < CInt(60) Then
                    objValue(4) = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal valore() As Byte)
                ' The array must be exactly five bytes long, so a three-byte array from the
                ' simpler classes is rejected. Its hour and minute bytes are not range-checked
                ' here; validate catches bad time bytes.
                If valore.Length = objValue.Length Then
                    objValue = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal valore As Byte)
                If valore >= CInt(0) And valore < CInt(256) Then
                    objAccess = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default magnitude from bytes 0 to 2 of objDefault. The hour and minute defaults live in
        ''' bytes 3 and 4.
        ''' </summary>
        Property objDef() As Integer
            Get
                Dim newdef(3) As Byte
                newdef(2) = objDefault(0)
                newdef(1) = objDefault(1)
                newdef(0) = objDefault(2)
                Return BitConverter.ToInt32(newdef, 0)
            End Get
            Set(ByVal valdef As Integer)
                If valdef >= CInt(0) And valdef < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valdef)
                    objDefault(0) = app(2)
                    objDefault(1) = app(1)
                    objDefault(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default hour from 0 to 23 in byte 3 of objDefault.
        ''' </summary>
        Property objDefHour() As Integer
            Get
                Return objDefault(3)
            End Get
            Set(ByVal valore As Integer)
                If valore >= CInt(0) And valore < CInt(24) Then
                    objDefault(3) = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default minute from 0 to 59 in byte 4 of objDefault.
        ''' </summary>
        Property objDefMinute() As Integer
            Get
                Return objDefault(4)
            End Get
            Set(ByVal valore As Integer)
                If valore >= CInt(0) And valore < CInt(60) Then
                    objDefault(4) = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal valdef() As Byte)
                ' Five bytes are required, and the caller's array is kept by reference.
                If valdef.Length = objDefault.Length Then
                    objDefault = valdef
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Passes only when the scaled magnitude is within 0 to 99999 and the stored hour and
        ''' minute are valid. It covers arrays set through objValBytes, which bypass the hour and
        ''' minute setters.
        ''' </summary>
        Function validate() As Boolean
            Dim newvalue(3) As Byte
            newvalue(2) = objValue(0)
            newvalue(1) = objValue(1)
            newvalue(0) = objValue(2)
            Dim virgola As Double = BitConverter.ToInt32(newvalue, 0) / Math.Pow(10, objQualificator And &H7)
            ' The >= 0 tests always hold for Byte values. Example: bytes 00 30 39 0C 1E with
            ' qualificator 2 give 123.45 at 12:30 and pass, while a minute byte of 3C (60) fails.
            If (((virgola) >= CDbl(0)) And ((virgola) <= CDbl(99999))) And ((objValue(3) < CByte(24)) And (objValue(4) < CByte(60))) And objValue(3) >= 0 And objValue(4) >= 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    Partial Public Class Qcm_max_m
        'Max 3 fasi ciclica
        Private objectId() As Byte = {&H1, &H94}
        ''' <summary>
        ''' Id 01 94. The time suffix gains a day, giving six bytes: magnitude in indices 0 to 2,
        ''' then day in 3, hour in 4 and minute in 5.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Six-byte value, so objValBytes accepts only six-byte arrays.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' The default uses the same six-byte layout.
        ''' </summary>
        Private objDefault(5) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal valore As Byte)
                If valore >= CByte(0) And valore < CByte(7) Then
                    objQualificator = valore
                Else
                    ' Same 0 to 6 qualificator rule as the other classes.
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                ' Unpacks indices 0 to 2 only; the day, hour and minute bytes are ignored.
                Dim newval(3) As Byte
                newval(2) = objValue(0)
                newval(1) = objValue(1)
                newval(0) = objValue(2)
                Return BitConverter.ToInt32(newval, 0)
            End Get
            Set(ByVal valore As Integer)
                ' Writes the magnitude bytes without touching the day, hour or minute.
                If valore >= CInt(0) And valore < CInt(16777216) Then
                    Dim app() As Byte = BitConverter.GetBytes(valore)
                    objValue(0) = app(2)
                    objValue(1) = app(1)
                    objValue(2) = app(0)
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValDay() As Integer
            Get
                Return objValue(3)
            End Get
            Set(ByVal valore As Integer)
                ' Day must be 1 to 31, and 0 is rejected, unlike hour and minute. The check does
                ' not depend on any month length.
                If valore > CInt(0) And valore < CInt(32) Then
                    objValue(3) = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValHour() As Integer
            Get
                Return objValue(4)
            End Get
            Set(ByVal valore As Integer)
                ' Hour from 0 to 23, stored in byte 4, one position later than in Qcm_max_g.
                If valore >= CInt(0) And valore < CInt(24) Then
                    objValue(4) = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValMinute() As Integer
            Get
                Return objValue(5)
            End Get
            Set(ByVal valore As Integer)
                ' Minute from 0 to 59, stored in byte 5.
                If valore >= CInt(0) And valore < CInt(60) Then
                    objValue(5) = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal valore() As Byte)
                ' Only the length is checked, so a six-byte array placed here can carry a day of 0
                ' or an hour above 23 that the individual setters would refuse.
                If valore.Length = objValue.Length Then
                    objValue = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal valore As Byte)
                ' Any Byte value is accepted, so the access byte can hold the full 0 to 255 range.
                If valore >= CInt(0) And valore < CInt(256) Then
                    objAccess = valore
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property
    End Class

    'fine definizione degli oggetti necessari-----------------------------------------------------------------------------------------------------------------------------------------
End Class
