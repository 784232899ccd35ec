' Nested classes model data objects as small fixed-size byte buffers: a two-byte identifier, a
' qualificator byte, an access byte that starts at 15, a value buffer and a default value. Typed
' properties read and write those buffers in big-endian order. A number is read by copying its
' bytes in reverse into a four-byte array for BitConverter. It is written back by taking
' BitConverter.GetBytes output in reverse. Setters check ranges and throw ApplicationException
' with a CTR_ message rather than store an out-of-range value. The ...Bytes properties hand out
' and accept the buffers themselves, so a typed setter called after a byte-array assignment writes
' into the caller's array, and none of the validate functions read the default buffer.
Imports System.Text

Partial Public Class clsCtrObj

    Partial Class ID_SFTW

        ''' <summary>
        ''' Reads bytes 4 to 7 of objValue as one big-endian 32-bit number. The bytes are copied in
        ''' reverse because BitConverter uses the machine's byte order, which is little-endian on
        ''' the usual platforms. For example, bytes 00 00 01 02 at indexes 4 to 7 give 258, and a
        ''' stored value with bit 31 set comes back negative.
        ''' </summary>
        Property objValSoftF() As Integer
            Get
                Dim tntSoftFB(3) As Byte
                tntSoftFB(3) = objValue(4)
                tntSoftFB(2) = objValue(5)
                tntSoftFB(1) = objValue(6)
                tntSoftFB(0) = objValue(7)
                Return BitConverter.ToInt32(tntSoftFB, 0)
            End Get
            Set(ByVal value As Integer)
                ' Negative values are rejected, and every non-negative Integer passes the upper
                ' bound. GetBytes returns the least significant byte first, so buff(3) goes to
                ' index 4 to keep the big-endian layout the getter expects.
                If value >= 0 And value < 4294967296 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objValue(4) = buff(3)
                    objValue(5) = buff(2)
                    objValue(6) = buff(1)
                    objValue(7) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Two-digit year kept in objValue(8); validate adds 2000 to it, so the accepted range 0 to
        ''' 99 yields a year between 2000 and 2099 there.
        ''' </summary>
        Property objValYear() As Byte
            Get
                Return objValue(8)
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 100 Then objValue(8) = value _
                Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property

        ''' <summary>
        ''' Month in objValue(9), limited here to 1 to 12; the Integer is narrowed to a byte when
        ''' stored.
        ''' </summary>
        Property objValMonth() As Integer
            Get
                Return objValue(9)
            End Get
            Set(ByVal value As Integer)
                If value >= 1 And value <= 12 Then
                    objValue(9) = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Day in objValue(10), limited to 1 to 31 without regard to the month; validate is what
        ''' rejects a day that the month does not have.
        ''' </summary>
        Property objValDay() As Integer
            Get
                Return objValue(10)
            End Get
            Set(ByVal value As Integer)
                If value >= 1 And value <= 31 Then
                    objValue(10) = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the stored array itself and the setter keeps the caller's array, so
        ''' later writes on either side change this object. Only an array of the current length is
        ''' accepted, which keeps the fixed indexes 4 to 10 used above in range. Nothing fails on
        ''' value.Length with a NullReferenceException.
        ''' </summary>
        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Every Byte passes this range test, so any access byte is stored.
        ''' </summary>
        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else : Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Property objDef() As Byte
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte)
                objDefault = value
            End Set
        End Property

        ''' <summary>
        ''' Checks that bytes 8 to 10 form a real calendar date by letting the Date constructor
        ''' throw, and turns any exception into False. For example, month 4 with day 31 fails
        ''' because that month has 30 days, while day 30 passes. Bytes written through objValBytes
        ''' bypass the setters, so a month of 0 or 13 can reach this check and fails here.
        ''' </summary>
        Function validate() As Boolean
            Try
                Dim dat As New Date(objValue(8) + 2000, objValue(9), objValue(10), 0, 0, 0)
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Holds a ten-byte text value and a ten-byte text default as zero-padded UTF-8. Unlike the
    ''' numeric classes below, its qualificator setter accepts any byte and its validate always
    ''' succeeds.
    ''' </summary>
    Class VFM
        Dim objectId() As Byte = {&H9, &H30}
        Dim objQualificator As Byte
        Dim utf8 As New UTF8Encoding
        ''' <summary>
        ''' Fixed at ten bytes; the string setters fill unused positions with zeros and never change
        ''' its length.
        ''' </summary>
        Dim objValue(9) As Byte
        Dim objAccess As Byte = 15
        Dim objDefault(9) As Byte

        ''' <summary>
        ''' Returns the identifier array itself, so a caller that writes into it changes this
        ''' object's identifier.
        ''' </summary>
        ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ''' <summary>
        ''' Every Byte passes this range test, so any qualificator is stored; the 24-bit classes
        ''' further down cap it at 6 instead.
        ''' </summary>
        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else : Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Property objVal() As String
            Get
                ' Decodes all ten bytes, padding included, so "AB" written through the setter
                ' reads back as "AB" followed by eight U+0000 characters.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal value As String)
                ' Length is checked in encoded bytes, not characters. Ten ASCII letters fit, but
                ' six characters of two bytes each need twelve bytes and are rejected.
                Dim tmp() As Byte = utf8.GetBytes(value)
                If tmp.Length <= objValue.Length Then
                    ' Copies in place and zeroes every position past the text, so a shorter string
                    ' fully overwrites a longer earlier one instead of leaving its tail behind.
                    For i As Integer = 0 To objValue.Length - 1
                        If i < tmp.Length Then
                            objValue(i) = tmp(i)
                        Else
                            objValue(i) = 0
                        End If
                    Next
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Swaps the whole ten-byte buffer by reference; after this, objVal writes go into the
        ''' array the caller passed in.
        ''' </summary>
        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else : Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default text, handled with the same encoding, byte-length check and zero padding as
        ''' objVal but kept in the separate objDefault buffer.
        ''' </summary>
        Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal value As String)
                Dim tmp() As Byte = utf8.GetBytes(value)
                If tmp.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < tmp.Length Then
                            objDefault(i) = tmp(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Performs no check; any byte content counts as valid.
        ''' </summary>
        Function validate() As Boolean
            Return True
        End Function

    End Class

    ' * Add = &H9, &H40
    Class Add
        ''' <summary>
        ''' Three bytes hold two fields. The top three bits of byte 0 are a type code. The remaining
        ''' 21 bits, byte 0's low five bits followed by bytes 1 and 2, form a big-endian number. The
        ''' value and default buffers share this layout.
        ''' </summary>
        Dim objectId() As Byte = {&H9, &H40}
        Dim objQualificator As Byte
        Dim objValue(2) As Byte
        Dim objAccess As Byte = 15
        Dim objDefault(2) As Byte

        ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else : Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Property objValType() As Byte
            Get
                ' Masking with &HE0 and dividing by 32 shifts bits 5 to 7 down; the quotient is
                ' already whole, so Math.Round only turns the Double back into a number. For
                ' example, byte 0 = &H65 gives &H60 / 32 = 3.
                Return Math.Round((objValue(0) And &HE0) / (&H10 * &H2))
            End Get
            Set(ByVal value As Byte)
                ' Only codes 1 to 4 are stored. The low five bits of byte 0 are kept and the code
                ' is placed above them, so setting the type never disturbs the number; code 4 puts
                ' &H80 into the top bits.
                If value >= &H1 And value <= &H4 Then _
                    objValue(0) = (objValue(0) And &H1F) + value * (&H10 * &H2) _
                Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property

        ''' <summary>
        ''' Rebuilds the 21-bit number big-endian, dropping the type bits from byte 0. Bytes
        ''' &amp;H65 &amp;H12 &amp;H34 become &amp;H05 &amp;H12 &amp;H34, that is &amp;H051234 =
        ''' 332340.
        ''' </summary>
        Property objValNum() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objValue(0) And &H1F
                tntByte(1) = objValue(1)
                tntByte(0) = objValue(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 0 to &H1FFFFF (2097151). For such a value, buff(2) holds bits 16 to 20
                ' and is below &H20, so it fits into byte 0's low five bits beside the preserved
                ' type bits. Type and number can therefore be set in either order.
                If value >= 0 And value < &H200000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objValue(0) = (objValue(0) And &HE0) + buff(2)
                    objValue(1) = buff(1)
                    objValue(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else : Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' objDefType and objDefNum repeat the bit handling of objValType and objValNum on
        ''' objDefault, so both buffers keep the same type-and-number layout.
        ''' </summary>
        Property objDefType() As Byte
            Get
                Return Math.Round((objDefault(0) And &HE0) / (&H10 * &H2))
            End Get
            Set(ByVal value As Byte)
                If value >= &H1 And value <= &H4 Then _
                    objDefault(0) = (objDefault(0) And &H1F) + value * (&H10 * &H2) _
                Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property

        Property objDefNum() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objDefault(0) And &H1F
                tntByte(1) = objDefault(1)
                tntByte(0) = objDefault(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < &H200000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objDefault(0) = (objDefault(0) And &HE0) + buff(2)
                    objDefault(1) = buff(1)
                    objDefault(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads all 24 bits at once as a big-endian number and tests both fields on it. The low 21
        ''' bits must be nonzero. The type, found by masking bits 21 to 23 with &amp;HE00000 and
        ''' dividing by &amp;H200000, must be at most 4.
        ''' </summary>
        Function validate() As Boolean
            Dim tntByte(3) As Byte
            Dim tnt As Double
            tntByte(2) = objValue(0)
            tntByte(1) = objValue(1)
            tntByte(0) = objValue(2)
            tnt = System.BitConverter.ToInt32(tntByte, 0)
            ' The lower type bound always holds after masking, so type codes 0 to 4 pass. For
            ' example, bytes &H20 &H00 &H01 (type 1, number 1) give True. Bytes &H20 &H00 &H00
            ' fail because the number is zero, and &HA0 &H00 &H01 fails because the type is 5.
            If (CLng(tnt) And CLng(&H1FFFFF)) > 0 And (CLng(tnt) And CLng(&HE00000)) / &H200000 >= 0 And (CLng(tnt) And CLng(&HE00000)) / &H200000 <= 4 Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

    ' * Z1 = &HA, &H10
    Class Z1
        ''' <summary>
        ''' Holds one unsigned 24-bit number, stored big-endian in three bytes, in both the value
        ''' and the default buffer, with a qualificator limited to 0 to 6. Zb, Z and Z_15 below
        ''' differ from this class only in their identifier bytes.
        ''' </summary>
        Dim objectId() As Byte = {&HA, &H10}
        Dim objQualificator As Byte
        Dim objValue(2) As Byte
        Dim objAccess As Byte = 15
        Dim objDefault(2) As Byte

        ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Accepts 0 to 6 only; 7 and above throw.
                If value >= 0 And value < &H7 Then
                    objQualificator = value
                Else : Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                Dim tntByte(3) As Byte
                ' Byte 0 is the most significant, so bytes &H01 &H02 &H03 read as &H010203 =
                ' 66051. The fourth byte stays zero, so the result is never negative.
                tntByte(2) = objValue(0)
                tntByte(1) = objValue(1)
                tntByte(0) = objValue(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' The range is 0 to &HFFFFFF (16777215). For these values the top byte from
                ' GetBytes is zero and is dropped, and the low three bytes are written in reverse
                ' to restore big-endian order.
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objValue(0) = buff(2)
                    objValue(1) = buff(1)
                    objValue(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Replaces the buffer by reference with a three-byte array; other lengths throw, and
        ''' Nothing fails on value.Length.
        ''' </summary>
        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H100 Then
                    objAccess = value
                Else : Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default number, using the same 24-bit big-endian packing and range as objVal but kept in
        ''' objDefault, which starts as zeros here.
        ''' </summary>
        Property objDef() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objDefault(0)
                tntByte(1) = objDefault(1)
                tntByte(0) = objDefault(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objDefault(0) = buff(2)
                    objDefault(1) = buff(1)
                    objDefault(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' No check beyond what the setters enforce; bytes set through objValBytes are accepted as
        ''' they are.
        ''' </summary>
        Function validate() As Boolean
            Return True
        End Function

    End Class

    ' * Zb = &HA, &H17
    Class Zb
        ''' <summary>
        ''' Same layout and rules as Z1, with its own identifier bytes.
        ''' </summary>
        Dim objectId() As Byte = {&HA, &H17}
        Dim objQualificator As Byte
        Dim objValue(2) As Byte
        Dim objAccess As Byte = 15
        Dim objDefault(2) As Byte

        ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H7 Then
                    objQualificator = value
                Else : Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objValue(0)
                tntByte(1) = objValue(1)
                tntByte(0) = objValue(2)
                ' Big-endian 24-bit read; &HFF &HFF &HFF gives 16777215, the largest value the
                ' setter accepts.
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objValue(0) = buff(2)
                    objValue(1) = buff(1)
                    objValue(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H100 Then
                    objAccess = value
                Else : Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Mirrors objVal on objDefault; setting the default leaves the value buffer untouched.
        ''' </summary>
        Property objDef() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objDefault(0)
                tntByte(1) = objDefault(1)
                tntByte(0) = objDefault(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objDefault(0) = buff(2)
                    objDefault(1) = buff(1)
                    objDefault(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Always True, as in Z1.
        ''' </summary>
        Function validate() As Boolean
            Return True
        End Function

    End Class

    ' * Z = &HA, &H20
    Class Z
        ''' <summary>
        ''' Same 24-bit value and default pair as Z1, differing only in the identifier bytes.
        ''' </summary>
        Dim objectId() As Byte = {&HA, &H20}
        Dim objQualificator As Byte
        Dim objValue(2) As Byte
        Dim objAccess As Byte = 15
        Dim objDefault(2) As Byte

        ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H7 Then
                    objQualificator = value
                Else : Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objValue(0)
                tntByte(1) = objValue(1)
                tntByte(0) = objValue(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' Example: setting 300 stores bytes &H00 &H01 &H2C, since 300 = 256 + 44, and
                ' reading them back yields 300.
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objValue(0) = buff(2)
                    objValue(1) = buff(1)
                    objValue(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H100 Then
                    objAccess = value
                Else : Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Property objDef() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objDefault(0)
                tntByte(1) = objDefault(1)
                tntByte(0) = objDefault(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' Negative values, and values of &H1000000 and above, throw before any byte of
                ' objDefault changes.
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objDefault(0) = buff(2)
                    objDefault(1) = buff(1)
                    objDefault(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Function validate() As Boolean
            Return True
        End Function

    End Class

    ' * Z_15 = &HA, &H21
    Class Z_15
        ''' <summary>
        ''' Another copy of the Z1 layout, with its own identifier bytes and zeroed defaults.
        ''' </summary>
        Dim objectId() As Byte = {&HA, &H21}
        Dim objQualificator As Byte
        Dim objValue(2) As Byte
        Dim objAccess As Byte = 15
        Dim objDefault(2) As Byte

        ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H7 Then
                    objQualificator = value
                Else : Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objValue(0)
                tntByte(1) = objValue(1)
                tntByte(0) = objValue(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' Writing 16777216 throws, while writing 16777215 stores &HFF in all three bytes.
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objValue(0) = buff(2)
                    objValue(1) = buff(1)
                    objValue(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H100 Then
                    objAccess = value
                Else : Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Property objDef() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objDefault(0)
                tntByte(1) = objDefault(1)
                tntByte(0) = objDefault(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                ' objDefault is written in place, so an array handed in earlier through
                ' objDefBytes receives the new bytes.
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objDefault(0) = buff(2)
                    objDefault(1) = buff(1)
                    objDefault(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Always True, as in Z1.
        ''' </summary>
        Function validate() As Boolean
            Return True
        End Function

    End Class

    ' * rbgas_i = &HA, &H36
    Class rbgas_i
        ''' <summary>
        ''' Same 24-bit big-endian value and default as Z1, with three differences. The qualificator
        ''' starts at 4, the default buffer starts non-zero, and validate scales the value by the
        ''' qualificator.
        ''' </summary>
        Dim objectId() As Byte = {&HA, &H36}
        Dim objQualificator As Byte = 4
        Dim objValue(2) As Byte
        Dim objAccess As Byte = 15
        ''' <summary>
        ''' With these bytes, objDef returns 28 * 256 + 84 = 7252 until it is changed.
        ''' </summary>
        Dim objDefault() As Byte = {0, 28, 84}

        ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H7 Then
                    objQualificator = value
                Else : Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns the raw, unscaled number; the qualificator is applied only inside validate.
        ''' </summary>
        Property objVal() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objValue(0)
                tntByte(1) = objValue(1)
                tntByte(0) = objValue(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objValue(0) = buff(2)
                    objValue(1) = buff(1)
                    objValue(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H100 Then
                    objAccess = value
                Else : Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Property objDef() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objDefault(0)
                tntByte(1) = objDefault(1)
                tntByte(0) = objDefault(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objDefault(0) = buff(2)
                    objDefault(1) = buff(1)
                    objDefault(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Function validate() As Boolean
            Dim value(3) As Byte
            value(2) = objValue(0)
            value(1) = objValue(1)
            value(0) = objValue(2)
            ' Divides the raw 24-bit value by 10 to the power of the qualificator's low three
            ' bits. With the initial qualificator 4, a raw 7252 becomes 0.7252.
            Dim temp As Double = BitConverter.ToInt32(value, 0) / Math.Pow(10, objQualificator And &H7)
            ' The raw number is built from three unsigned bytes with a zero top byte, and the
            ' divisor is positive. So temp cannot be negative, and this returns True for any
            ' stored bytes.
            If temp >= 0 Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

    ' * CO_2 = &HA, &H70
    Class CO_2
        ''' <summary>
        ''' Same layout as Z1, with two differences: the qualificator starts at 2, and validate
        ''' requires the scaled value to lie between 0 and 100.
        ''' </summary>
        Dim objectId() As Byte = {&HA, &H70}
        Dim objQualificator As Byte = 2
        Dim objValue(2) As Byte
        Dim objAccess As Byte = 15
        ''' <summary>
        ''' objDef reads these bytes as &amp;HE8 = 232 until they are changed.
        ''' </summary>
        Dim objDefault() As Byte = {0, 0, &HE8}

        ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H7 Then
                    objQualificator = value
                Else : Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Property objVal() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objValue(0)
                tntByte(1) = objValue(1)
                tntByte(0) = objValue(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objValue(0) = buff(2)
                    objValue(1) = buff(1)
                    objValue(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H100 Then
                    objAccess = value
                Else : Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Property objDef() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objDefault(0)
                tntByte(1) = objDefault(1)
                tntByte(0) = objDefault(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objDefault(0) = buff(2)
                    objDefault(1) = buff(1)
                    objDefault(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Function validate() As Boolean
            Dim value(3) As Byte
            value(2) = objValue(0)
            value(1) = objValue(1)
            value(0) = objValue(2)
            ' The qualificator setter keeps the exponent at 0 to 6, so the divisor ranges from 1
            ' to 1000000.
            Dim temp As Double = BitConverter.ToInt32(value, 0) / Math.Pow(10, objQualificator And &H7)
            ' With qualificator 2, raw 10000 (&H00 &H27 &H10) scales to exactly 100 and passes,
            ' while raw 10001 gives 100.01 and fails. With qualificator 0, any raw value above 100
            ' fails.
            If temp >= 0 And temp <= 100 Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

    ' * H_2 = &HA, &H80
    Partial Class H_2
        ''' <summary>
        ''' Starts with the same qualificator 2 and default bytes as CO_2 and the same three-byte
        ''' value layout, but with its own identifier bytes.
        ''' </summary>
        Dim objectId() As Byte = {&HA, &H80}
        Dim objQualificator As Byte = 2
        Dim objValue(2) As Byte
        Dim objAccess As Byte = 15
        Dim objDefault() As Byte = {0, 0, &HE8}

        ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Limited to 0 to 6, as in the other 24-bit classes.
                If value >= 0 And value < &H7 Then
                    objQualificator = value
                Else : Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raw unsigned 24-bit big-endian number; no qualificator scaling is applied here.
        ''' </summary>
        Property objVal() As Integer
            Get
                Dim tntByte(3) As Byte
                tntByte(2) = objValue(0)
                tntByte(1) = objValue(1)
                tntByte(0) = objValue(2)
                Return BitConverter.ToInt32(tntByte, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < &H1000000 Then
                    Dim buff() As Byte = BitConverter.GetBytes(value)
                    objValue(0) = buff(2)
                    objValue(1) = buff(1)
                    objValue(2) = buff(0)
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Three-byte buffer swapped by reference; the array returned by the getter is the live
        ''' buffer that objVal writes into.
        ''' </summary>
        Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else : Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Every Byte passes the test, so any access value is stored.
        ''' </summary>
        Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < &H100 Then
                    objAccess = value
                Else : Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

    End Class

End Class
