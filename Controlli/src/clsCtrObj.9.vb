' Models a set of objects, one nested class each, as a two-byte identifier, a qualifier byte, an
' access byte, and a current and a default value kept as raw byte buffers. Typed properties
' convert between those buffers and integers, strings or packed decimal digits. They check ranges
' and throw ApplicationException with a CTR_error constant when input is out of range, while the
' Bytes properties hand the buffers over directly. Multi-byte numbers are stored with the most
' significant byte first and rebuilt through a four-byte scratch buffer in BitConverter order.
' Where a class has validate, it reads only the current value and never the default. Option Strict
' Off lets Integer, Double and String results be narrowed implicitly into Byte, ULong and back,
' and many accessors rely on this.
Option Strict Off
Option Explicit On
Partial Public Class clsCtrObj
    Partial Public Class H_2

        ''' <summary>
        ''' Exposes objDefault as one unsigned 24-bit integer, with byte 0 as the most significant
        ''' byte. The setter writes the same positions back, so get and set round-trip for any value
        ''' from 0 to 16777215.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                ' This is a four-byte scratch buffer in BitConverter order. On a little-endian
                ' host index 0 is the least significant byte, so the stored bytes are copied in
                ' reverse and index 3 stays zero. For example, objDefault {&H01,&H02,&H03} becomes
                ' {&H03,&H02,&H01,0}, which reads as 66051.
                Dim objBuff(3) As Byte
                objBuff(2) = objDefault(0)
                objBuff(1) = objDefault(1)
                objBuff(0) = objDefault(2)
                objDef = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Accepts 0 through 16777215, the range that fits three bytes. A negative or
                ' larger value throws before objDefault is touched, so a failed set leaves the old
                ' default intact.
                If Value >= 0 And Value < &H1000000 Then
                    ' GetBytes returns four bytes, least significant first on a little-endian
                    ' host. Byte 3 is zero throughout the accepted range and is dropped, and bytes
                    ' 2, 1 and 0 go to positions 0, 1 and 2.
                    Dim objBuff() As Byte = BitConverter.GetBytes(Value)
                    objDefault(0) = objBuff(2)
                    objDefault(1) = objBuff(1)
                    objDefault(2) = objBuff(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns and stores the array itself, not a copy. Writing into the returned array changes
        ''' this object's default, and an array passed in is shared with the caller from then on. A
        ''' Nothing argument raises NullReferenceException at Value.Length.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal Value As Byte())
                ' Only the length is compared. Keeping the length fixed lets the typed accessors
                ' go on indexing positions 0 through 2 without going out of range.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Rebuilds the current value the same way objDef rebuilds the default, then divides it by
        ''' 10 raised to the low three bits of the qualifier. The result passes only when it lies
        ''' between 0 and 100 inclusive.
        ''' </summary>
        Public Function validate() As Boolean
            Dim dblValue As Double
            Dim objBuff(3) As Byte

            objBuff(2) = objValue(0)
            objBuff(1) = objValue(1)
            objBuff(0) = objValue(2)

            ' For example, value bytes {0,&H27,&H10} give 10000, and with qualifier 2 that is
            ' 10000 / 100 = 100.0, which passes. 10001 gives 100.01, which fails. The And 7 mask
            ' keeps the exponent within 0 to 7.
            dblValue = BitConverter.ToInt32(objBuff, 0) / (10 ^ (objQualificator And 7))
            If (dblValue >= 0) And (dblValue <= 100) Then
                validate = True
            Else
                validate = False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Keeps a two-byte value and a two-byte default, each with the most significant byte first.
    ''' The typed setters fill only the low byte, while the Bytes setters can fill both.
    ''' </summary>
    Public Class Met_sp_Z
        ''' <summary>
        ''' objId returns this array itself, so writing into the returned array changes the
        ''' identifier this instance reports. Each instance gets its own array from the field
        ''' initializer.
        ''' </summary>
        Private objectId() As Byte = {&HA, &HB1}
#Region "Properties"
        ''' <summary>
        ''' Only stored and returned through objQlf in this class. validate here does not use it.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Two bytes, with index 0 the high byte. objVal reads both bytes but writes only index 1.
        ''' </summary>
        Private objValue(1) As Byte
        ''' <summary>
        ''' Starts at &amp;HF. objAcc lets any Byte replace it.
        ''' </summary>
        Private objAccess As Byte = &HF
        Private objDefault(1) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        ''' <summary>
        ''' Values of 7 and above raise CTR_error_Qualificator_not_allowed, so 0 to 6 is the range
        ''' that can be stored. The comparison with 0 always holds for a Byte.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 7 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads the two bytes big-endian. For example, {&amp;H01,&amp;H2C} becomes scratch
        ''' {&amp;H2C,&amp;H01,0,0}, which is 300, so results up to 65535 are possible when the
        ''' buffer comes in through objValBytes.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim objBuff(3) As Byte
                objBuff(1) = objValue(0)
                objBuff(0) = objValue(1)
                objVal = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Only 0 to 255 is accepted. The high byte is cleared and the value is narrowed
                ' implicitly into the low byte, so for example 200 is stored as {0,200} and reads
                ' back as 200.
                If Value >= 0 And Value < &H100 Then
                    objValue(0) = 0
                    objValue(1) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The array is shared with the caller in both directions. Any two-byte array is taken,
        ''' including one with a non-zero first byte, which objVal's setter never writes.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Every Byte satisfies this range test, so the setter stores whatever it is given.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses the same two-byte big-endian layout and the same 0 to 255 setter rule as objVal,
        ''' applied to the default buffer.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim objBuff(3) As Byte
                objBuff(1) = objDefault(0)
                objBuff(0) = objDefault(1)
                objDef = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value < &H100 Then
                    objDefault(0) = 0
                    objDefault(1) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

#End Region
#Region "Functions"
        ''' <summary>
        ''' Accepts every state. Neither the value nor the default is examined.
        ''' </summary>
        Public Function validate() As Boolean
            validate = True
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Keeps the value and the default as single bytes, both limited to 0 through 8 by their
    ''' setters.
    ''' </summary>
    Public Class Met_Z
        Private objectId() As Byte = {&HA, &HB2}
#Region "Properties"
        Private objQualificator As Byte
        Private objValue As Byte
        Private objAccess As Byte = &HF
        Private objDefault As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 7 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Values from 9 to 255 throw and leave the old value in place.
        ''' </summary>
        Public Property objVal() As Byte
            Get
                objVal = objValue
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 8 Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Declared as Integer while the field is a Byte. The 0 to 8 check runs before the implicit
        ''' narrowing, so a number such as 300 raises CTR_error_value_not_allowed rather than an
        ''' overflow.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                objDef = objDefault
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value <= 8 Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

#End Region
#Region "Functions"
        ''' <summary>
        ''' Uses the same upper bound as the objVal setter. No lower check is needed because a Byte
        ''' cannot be negative.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue <= 8 Then
                validate = True
            Else
                validate = False
            End If
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Holds a three-byte big-endian value and default with a decimal scale. The qualifier starts
    ''' at 2, so validate divides by 100 until objQlf changes it.
    ''' </summary>
    Public Class H_2_i
#Region "Properties"
        Private objectId() As Byte = {&HA, &HC0}
        ''' <summary>
        ''' With this initial value of 2, a new object's value is scaled by 10^2 in validate.
        ''' </summary>
        Private objQualificator As Byte = &H2
        ''' <summary>
        ''' Three bytes, most significant first. The buffer starts zeroed, so objVal reads 0 until
        ''' it is set.
        ''' </summary>
        Private objValue(2) As Byte
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default bytes, most significant first. objDef reads them back as one 24-bit integer
        ''' through the same reversal as objVal.
        ''' </summary>
        Private objDefault() As Byte = {0, 0, &HE8}

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Only 0 to 6 is accepted. validate would honour up to 7 through its And 7 mask,
                ' but this setter cannot store 7.
                If Value >= 0 And Value < 7 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Copies bytes 0, 1 and 2 into scratch positions 2, 1 and 0. For example,
        ''' {&amp;H00,&amp;H01,&amp;H00} reads as 256.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim objBuff(3) As Byte
                objBuff(2) = objValue(0)
                objBuff(1) = objValue(1)
                objBuff(0) = objValue(2)
                objVal = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                ' The upper limit is &H1000000 exclusive, which is 16777215 at most. Inside that
                ' range byte 3 of GetBytes is zero and can be dropped.
                If Value >= 0 And Value < &H1000000 Then
                    Dim objBuff() As Byte = BitConverter.GetBytes(Value)
                    objValue(0) = objBuff(2)
                    objValue(1) = objBuff(1)
                    objValue(2) = objBuff(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Hands out the live array, and replaces it only with an array of exactly three bytes.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Any Byte passes, so this setter never throws.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Performs the same 24-bit big-endian read and write as objVal, applied to objDefault.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim objBuff(3) As Byte
                objBuff(2) = objDefault(0)
                objBuff(1) = objDefault(1)
                objBuff(0) = objDefault(2)
                objDef = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value < &H1000000 Then
                    Dim objBuff() As Byte = BitConverter.GetBytes(Value)
                    objDefault(0) = objBuff(2)
                    objDefault(1) = objBuff(1)
                    objDefault(2) = objBuff(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Shares the array with the caller. A replacement must also be three bytes long.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region
#Region "Functions"
        ''' <summary>
        ''' For example, value 5000 with the initial qualifier 2 gives 50.0 and passes, while 12345
        ''' gives 123.45 and fails. With qualifier 0 the raw value itself must be at most 100.
        ''' </summary>
        Public Function validate() As Boolean
            Dim dblValue As Double
            Dim objBuff(3) As Byte

            objBuff(2) = objValue(0)
            objBuff(1) = objValue(1)
            objBuff(0) = objValue(2)

            dblValue = BitConverter.ToInt32(objBuff, 0) / (10 ^ (objQualificator And 7))
            If (dblValue >= 0) And (dblValue <= 100) Then
                validate = True
            Else
                validate = False
            End If
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Has the same field layout, initial qualifier, default bytes, accessors and validate rule as
    ''' H_2_i. Only its identifier bytes differ.
    ''' </summary>
    Public Class CO_2_i
#Region "Properties"
        ''' <summary>
        ''' Identifier returned by objId, handed out as the live array.
        ''' </summary>
        Private objectId() As Byte = {&HA, &HC4}
        Private objQualificator As Byte = &H2
        Private objValue(2) As Byte
        Private objAccess As Byte = &HF
        Private objDefault() As Byte = {0, 0, &HE8}

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 7 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Big-endian three-byte read. Byte 0 of objValue becomes bits 16 to 23 of the result.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim objBuff(3) As Byte
                objBuff(2) = objValue(0)
                objBuff(1) = objValue(1)
                objBuff(0) = objValue(2)
                objVal = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Range 0 to 16777215. A rejected value leaves all three bytes unchanged.
                If Value >= 0 And Value < &H1000000 Then
                    Dim objBuff() As Byte = BitConverter.GetBytes(Value)
                    objValue(0) = objBuff(2)
                    objValue(1) = objBuff(1)
                    objValue(2) = objBuff(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Only a three-byte replacement is accepted, and it is shared with the caller from then
        ''' on.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes the three-byte default with the same byte order as objVal.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim objBuff(3) As Byte
                objBuff(2) = objDefault(0)
                objBuff(1) = objDefault(1)
                objBuff(0) = objDefault(2)
                objDef = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value < &H1000000 Then
                    Dim objBuff() As Byte = BitConverter.GetBytes(Value)
                    objDefault(0) = objBuff(2)
                    objDefault(1) = objBuff(1)
                    objDefault(2) = objBuff(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region
#Region "Functions"
        ''' <summary>
        ''' Passes when value / 10^(qualifier And 7) lies between 0 and 100. For example, with
        ''' qualifier 2 a raw value of 9999 gives 99.99 and passes.
        ''' </summary>
        Public Function validate() As Boolean
            Dim dblValue As Double
            Dim objBuff(3) As Byte

            objBuff(2) = objValue(0)
            objBuff(1) = objValue(1)
            objBuff(0) = objValue(2)

            dblValue = BitConverter.ToInt32(objBuff, 0) / (10 ^ (objQualificator And 7))
            If (dblValue >= 0) And (dblValue <= 100) Then
                validate = True
            Else
                validate = False
            End If
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Has the same three-byte big-endian value and default as H_2_i. However, the qualifier and
    ''' the default start at zero, and validate sets no upper bound.
    ''' </summary>
    Public Class PCS_i
#Region "Properties"
        Private objectId() As Byte = {&HB, &H16}
        ''' <summary>
        ''' Starts at 0, so validate divides by 10^0 = 1 until objQlf changes it.
        ''' </summary>
        Private objQualificator As Byte
        Private objValue(2) As Byte
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Three zero bytes at the start, so objDef reads 0 on a new instance.
        ''' </summary>
        Private objDefault(2) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 7 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Big-endian three-byte read, as in H_2_i.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim objBuff(3) As Byte
                objBuff(2) = objValue(0)
                objBuff(1) = objValue(1)
                objBuff(0) = objValue(2)
                objVal = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Accepts 0 to 16777215 and throws otherwise without touching the buffer.
                If Value >= 0 And Value < &H1000000 Then
                    Dim objBuff() As Byte = BitConverter.GetBytes(Value)
                    objValue(0) = objBuff(2)
                    objValue(1) = objBuff(1)
                    objValue(2) = objBuff(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Takes and returns the live three-byte array.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Applies the same layout and the same 0 to 16777215 rule to the default buffer.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim objBuff(3) As Byte
                objBuff(2) = objDefault(0)
                objBuff(1) = objDefault(1)
                objBuff(0) = objDefault(2)
                objDef = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value < &H1000000 Then
                    Dim objBuff() As Byte = BitConverter.GetBytes(Value)
                    objDefault(0) = objBuff(2)
                    objDefault(1) = objBuff(1)
                    objDefault(2) = objBuff(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region
#Region "Functions"
        ''' <summary>
        ''' Scales the value exactly as H_2_i does but tests only the lower bound. For example,
        ''' 16777215 with qualifier 0 passes here, whereas H_2_i would reject it.
        ''' </summary>
        Public Function validate() As Boolean
            Dim dblValue As Double
            Dim objBuff(3) As Byte

            objBuff(2) = objValue(0)
            objBuff(1) = objValue(1)
            objBuff(0) = objValue(2)

            dblValue = BitConverter.ToInt32(objBuff, 0) / (10 ^ (objQualificator And 7))
            If (dblValue >= 0) Then
                validate = True
            Else
                validate = False
            End If
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Stores a 14-digit decimal number as seven bytes of packed BCD, for both the value and the
    ''' default. Each byte holds two digits, and byte 0 holds the most significant pair.
    ''' </summary>
    Public Class PDR 'oggetto 3072
        Private objectId() As Byte = {&HC, &H0}
#Region "Properties"
        Private objQualificator As Byte
        ''' <summary>
        ''' Seven bytes, which hold 14 decimal digits.
        ''' </summary>
        Private objValue(6) As Byte
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Has the same seven-byte packed layout as objValue and starts as all zero digits.
        ''' </summary>
        Private objDefault(6) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Only 0 to 6 is stored. This class's validate does not use the qualifier.
                If Value >= 0 And Value < 7 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sums each nibble times its power of ten. The property's return variable starts at zero,
        ''' and the loop adds to it.
        ''' </summary>
        Public Property objVal() As ULong
            Get
                Dim i As Integer
                Dim n As Integer
                For i = 0 To objValue.Length - 1
                    ' n is the power of ten for the high nibble. Byte 0 gives exponents 13 and 12,
                    ' and byte 6 gives 1 and 0. For example, {0,0,0,0,0,&H12,&H34} adds 1*10^3 +
                    ' 2*10^2 + 3*10 + 4 = 1234.
                    n = (objValue.Length - i) * 2 - 1
                    ' The ^ operator makes each term a Double, and the sum is narrowed back to
                    ' ULong implicitly. Fourteen digits stay below 2^53, so the total is exact. A
                    ' nibble above 9 is not rejected; it simply adds its value times that
                    ' position's power of ten.
                    objVal = objVal + (((objValue(i) And &HF0) / 16) And &HF) * (10 ^ n) + (objValue(i) And &HF) * (10 ^ (n - 1))
                Next
            End Get
            Set(ByVal Value As ULong)
                Dim sValue As String
                ' The implicit ULong-to-String conversion gives plain decimal digits, with no sign
                ' or separators.
                sValue = Value
                ' A value of 10^14 or more has more than 14 digits and throws. Shorter strings are
                ' left-padded with zeros so that every byte gets exactly two characters.
                If sValue.Length <= 14 Then
                    While sValue.Length < 14
                        sValue = "0" & sValue
                    End While
                    For i As Integer = 0 To objValue.Length - 1
                        ' Subtracting 48, the character code of "0", turns each digit character
                        ' into 0 to 9, and each pair is packed with the high nibble first. For
                        ' example, 1234 is padded to "00000000001234" and stored as
                        ' {0,0,0,0,0,&H12,&H34}.
                        objValue(i) = (Convert.ToByte(sValue.Chars(i * 2)) - 48) * 16 + (Convert.ToByte(sValue.Chars(i * 2 + 1)) - 48)
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Accepts any seven bytes, including nibbles above 9 that the digit-based setter never
        ''' writes, and shares the array with the caller.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses the same BCD decoding as objVal, starting from an explicit zero. The exponent is
        ''' computed from objValue.Length, which matches objDefault.Length because both Bytes
        ''' setters keep each buffer at seven bytes.
        ''' </summary>
        Public Property objDef() As ULong
            Get
                Dim i As Integer
                Dim n As Integer
                objDef = 0
                For i = 0 To objDefault.Length - 1
                    n = (objValue.Length - i) * 2 - 1
                    objDef = objDef + (((objDefault(i) And &HF0) / 16) And &HF) * (10 ^ n) + (objDefault(i) And &HF) * (10 ^ (n - 1))
                Next
            End Get
            Set(ByVal Value As ULong)
                Dim sValue As String
                sValue = Value
                ' Applies the same 14-digit limit and zero padding as the objVal setter, this time
                ' to the default.
                If sValue.Length <= 14 Then
                    While sValue.Length < 14
                        sValue = "0" & sValue
                    End While
                    For i As Integer = 0 To objDefault.Length - 1
                        ' Packs two digit characters per byte, high nibble first, into objDefault.
                        objDefault(i) = (Convert.ToByte(sValue.Chars(i * 2)) - 48) * 16 + (Convert.ToByte(sValue.Chars(i * 2 + 1)) - 48)
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Only a seven-byte array is accepted. The array is shared rather than copied.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

#End Region
#Region "Functions"
        ''' <summary>
        ''' Accepts every state without examining either buffer.
        ''' </summary>
        Public Function validate() As Boolean
            validate = True
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Keeps a one-byte value and a one-byte default, and treats zero as invalid. The default
    ''' setter refuses zero, validate fails on it, and the default starts at 1.
    ''' </summary>
    Public Class NCG 'oggetto 3073
#Region "Properties"
        Private objectId() As Byte = {&HC, &H1}
        Private objQualificator As Byte
        Private objValue As Byte
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Starts at 1, which satisfies the strict lower bound of the objDef setter.
        ''' </summary>
        Private objDefault As Byte = &H1

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Every Byte passes this test. Unlike the 0 to 6 rule of the classes above, any
                ' qualifier is stored.
                If Value >= 0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As Byte
            Get
                objVal = objValue
            End Get
            Set(ByVal Value As Byte)
                ' Accepts any Byte, including 0. validate is where zero is rejected.
                If Value >= 0 And Value <= 255 Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDef() As Integer
            Get
                objDef = objDefault
            End Get
            Set(ByVal Value As Integer)
                ' Zero and anything above 255 throw. The lower bound here is strict, whereas the
                ' objVal setter accepts 0.
                If Value > 0 And Value < &H100 Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region
#Region "Functions"
        ''' <summary>
        ''' Fails only when the current value is 0, which is the value a new instance starts with.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue > 0 Then
                validate = True
            Else
                validate = False
            End If
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Packs three fields into 23 bytes: bytes 0 to 3 hold a UTF-8 text of up to four bytes, bytes
    ''' 4 to 6 hold a 24-bit big-endian integer, and bytes 7 to 22 hold a UTF-8 text of up to
    ''' sixteen bytes, with text areas zero-padded. The default buffer uses the same layout.
    ''' </summary>
    Public Class An_CONT 'oggetto 3104
#Region "Properties"
        Private objectId() As Byte = {&HC, &H20}
        Private objQualificator As Byte
        ''' <summary>
        ''' Declared with Dim, so it is private. The text accessors of both buffers use it to encode
        ''' and decode.
        ''' </summary>
        Dim utf8 As New System.Text.UTF8Encoding()
        ''' <summary>
        ''' Indices 0 to 22. Every sub-field accessor indexes fixed positions inside this range.
        ''' </summary>
        Private objValue(22) As Byte
        Private objAccess As Byte = &HF
        Private objDefault(22) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decodes the whole buffer and keeps the first four characters. These match bytes 0 to 3
        ''' only while those bytes are single-byte characters, and unused positions come back as
        ''' U+0000 characters rather than being trimmed.
        ''' </summary>
        Public Property objValType() As String
            Get
                objValType = utf8.GetString(objValue).Substring(0, 4)
            End Get
            Set(ByVal Value As String)
                Dim objBuff() As Byte
                objBuff = utf8.GetBytes(Value)
                ' The limit counts encoded bytes, not characters. For example, three characters of
                ' two UTF-8 bytes each make six bytes and are refused.
                If objBuff.Length <= 4 Then
                    ' Always writes all four slots, so leftovers from a longer earlier text are
                    ' cleared. For example, "AB" stores &H41,&H42,0,0.
                    For i = 0 To 3
                        If i < objBuff.Length Then
                            objValue(i) = objBuff(i)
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
        ''' Reads bytes 4 to 6 with the most significant byte first, reversing them into
        ''' BitConverter order as the three-byte values of the other classes do.
        ''' </summary>
        Public Property objValCaliber() As Integer
            Get
                Dim objBuff(3) As Byte
                objBuff(2) = objValue(4)
                objBuff(1) = objValue(5)
                objBuff(0) = objValue(6)
                objValCaliber = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Accepts 0 to 16777215. Only bytes 4 to 6 change, so the text fields on either
                ' side are untouched.
                If Value >= 0 And Value < &H1000000 Then
                    Dim objBuff() As Byte = BitConverter.GetBytes(Value)
                    objValue(4) = objBuff(2)
                    objValue(5) = objBuff(1)
                    objValue(6) = objBuff(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValSerial() As String
            Get
                ' The serial is bytes 7 to 22 of the buffer, decoded on their own so the
                ' caliber bytes cannot shift it.
                objValSerial = utf8.GetString(objValue, 7, 16)
            End Get
            Set(ByVal Value As String)
                Dim objBuff() As Byte
                objBuff = utf8.GetBytes(Value)
                ' The limit is 16 encoded bytes. Longer input throws and leaves the old serial in
                ' place.
                If objBuff.Length <= 16 Then
                    ' Always fills offsets 7 to 22 and zeroes those past the text, so a shorter
                    ' new serial fully replaces a longer old one.
                    For i = 0 To 15
                        If i < objBuff.Length Then
                            objValue(i + 7) = objBuff(i)
                        Else
                            objValue(i + 7) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Replacing the whole buffer changes all three fields at once. The replacement must be
        ''' exactly 23 bytes and is shared with the caller.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Follows the same rules as objValType, applied to objDefault: the first four decoded
        ''' characters are kept, padding is returned as U+0000, and the limit is four encoded bytes.
        ''' </summary>
        Public Property objDefType() As String
            Get
                objDefType = utf8.GetString(objDefault).Substring(0, 4)
            End Get
            Set(ByVal Value As String)
                Dim objBuff() As Byte
                objBuff = utf8.GetBytes(Value)
                If objBuff.Length <= 4 Then
                    For i = 0 To 3
                        If i < objBuff.Length Then
                            objDefault(i) = objBuff(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Reads and writes default bytes 4 to 6 big-endian, with the same 0 to 16777215 range as
        ''' objValCaliber.
        ''' </summary>
        Public Property objDefCaliber() As Integer
            Get
                Dim objBuff(3) As Byte
                objBuff(2) = objDefault(4)
                objBuff(1) = objDefault(5)
                objBuff(0) = objDefault(6)

                objDefCaliber = BitConverter.ToInt32(objBuff, 0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value < &H1000000 Then
                    Dim objBuff() As Byte = BitConverter.GetBytes(Value)
                    objDefault(4) = objBuff(2)
                    objDefault(5) = objBuff(1)
                    objDefault(6) = objBuff(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decodes default bytes 7 to 22 on their own. The setter applies the 16-byte limit and
        ''' zero fill.
        ''' </summary>
        Public Property objDefSerial() As String
            Get
                objDefSerial = utf8.GetString(objDefault, 7, 16)
            End Get
            Set(ByVal Value As String)
                Dim objBuff() As Byte
                objBuff = utf8.GetBytes(Value)
                If objBuff.Length <= 16 Then
                    For i = 0 To 15
                        If i < objBuff.Length Then
                            objDefault(i + 7) = objBuff(i)
                        Else
                            objDefault(i + 7) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Only a 23-byte array is accepted, which keeps every fixed offset valid for the other
        ''' default accessors.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region
#Region "Functions"
        ''' <summary>
        ''' Accepts every state. Neither buffer is examined.
        ''' </summary>
        Public Function validate() As Boolean
            validate = True
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Keeps a six-byte UTF-8 text as both the value and the default. Access starts at 0 rather
    ''' than the &amp;HF used by the classes above, and the default buffer is pre-filled.
    ''' </summary>
    Public Class PSSW0_0 'oggetto 3329
#Region "Properties"
        Private objectId() As Byte = {&HD, &H1}
        Private objQualificator As Byte
        Dim utf8 As New System.Text.UTF8Encoding()
        ''' <summary>
        ''' Six bytes, starting zeroed. objVal decodes all six, padding included.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = 0
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H31}

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Any Byte is stored; this range test cannot fail.
                If Value >= 0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                ' Decodes all six bytes, so a shorter text comes back followed by U+0000
                ' characters. For example, "ab" is stored as &H61,&H62,0,0,0,0 and read as "ab"
                ' plus four such characters.
                objVal = utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim objBuff() As Byte
                objBuff = utf8.GetBytes(Value)
                ' Up to six encoded bytes are allowed. Longer input throws and leaves the previous
                ' text unchanged.
                If objBuff.Length <= objValue.Length Then
                    ' Writes every slot and zeroes the ones past the new text, so no bytes remain
                    ' from an earlier, longer value.
                    For i = 0 To objValue.Length - 1
                        If i < objBuff.Length Then
                            objValue(i) = objBuff(i)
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
        ''' Takes and returns the live six-byte array, with no check on its content.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses the same decode, limit and zero fill as objVal, applied to objDefault.
        ''' </summary>
        Public Property objDef() As String
            Get
                objDef = utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim objBuff() As Byte
                objBuff = utf8.GetBytes(Value)
                If objBuff.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < objBuff.Length Then
                            objDefault(i) = objBuff(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Only a six-byte replacement is accepted, and it is shared with the caller.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

#End Region
#Region "Functions"
        ''' <summary>
        ''' Passes whenever a value buffer exists. The text inside it is not examined.
        ''' </summary>
        Public Function validate() As Boolean
            If Not (objValue Is Nothing) Then
                validate = True
            Else
                validate = False
            End If
        End Function
#End Region
    End Class

    Partial Public Class PSSW0_1 'oggetto 3330
#Region "Properties"
        ''' <summary>
        ''' Has the same six-byte UTF-8 layout and zero initial access as PSSW0_0, with its own
        ''' identifier and a default whose last byte differs.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H2}
        Private objQualificator As Byte
        Dim utf8 As New System.Text.UTF8Encoding()
        ''' <summary>
        ''' Six bytes, starting zeroed.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = 0
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Every Byte passes, so any qualifier is stored.
                If Value >= 0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

    End Class

End Class
