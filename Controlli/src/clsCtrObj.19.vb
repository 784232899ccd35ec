' Defines nested classes of clsCtrObj that each wrap one data object as fixed-size byte buffers:
' an identifier pair, a qualifier byte, most with an access byte, a current value buffer and a
' default buffer laid out the same way. Typed properties read and write slices of those buffers,
' storing multi-byte integers most significant byte first through BitConverter, and they
' range-check input, throwing ApplicationException with the shared CTR_error messages. The Bytes
' properties expose or replace a whole buffer with only a length check, so they skip every
' per-field rule. The validate functions re-check the raw value buffer for that reason. No call
' order is needed between properties, since each one touches only its own byte offsets.
Imports System.Text

Partial Public Class clsCtrObj

    ''' <summary>
    ''' Partial class for the Periodo di Attivita'
    ''' </summary>
    Partial Public Class PT_cor


        ''' <summary>
        ''' Tempo successivo di servizio (PTf1)
        ''' <para>Lettura/scrittura</para>
        ''' </summary>
        ''' <value>Valori tra 0 e 65535</value>
        Public Property objValFirstP() As Byte()
            Get
                ' Copies bytes 7 through 22 of the value buffer into a new 16-byte array, so
                ' editing the returned array does not change the object.
                Dim i As Integer
                Dim val(15) As Byte
                For i = 0 To 15
                    val(i) = objValue(7 + i)
                Next
                Return val
            End Get
            Set(ByVal Value As Byte())
                ' Only a 16-byte array is accepted, and any other length throws before anything is
                ' written. A Nothing argument fails on the Length read with NullReferenceException
                ' instead.
                If Value.Length = 16 Then
                    Dim i As Integer
                    For i = 0 To Value.Length - 1
                        objValue(7 + i) = Value(i)
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Tempo successivo di servizio (PTf2)
        ''' <para>Lettura/scrittura</para>
        ''' </summary>
        ''' <value>Valori tra 0 e 65535</value>
        Public Property objValSecondP() As Byte()
            Get
                ' Same scheme as objValFirstP, over the second 16-byte block at offsets 24 through
                ' 39.
                Dim i As Integer
                Dim val(15) As Byte
                For i = 0 To 15
                    val(i) = objValue(24 + i)
                Next
                Return val
            End Get
            Set(ByVal value() As Byte)
                ' The length check runs before the copy loop, so a wrong-sized array leaves bytes
                ' 24 to 39 unchanged.
                If value.Length = 16 Then
                    Dim i As Integer
                    For i = 0 To value.Length - 1
                        objValue(24 + i) = value(i)
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Application Family Identifier (2 byte)
        ''' <para>Lettura/scrittura</para>
        ''' </summary>
        ''' <value>Valori tra 0 e 65535</value>
        Public Property objValAFI() As Byte()
            Get
                ' Returns bytes 41 and 42 in stored order with no integer conversion, so any byte
                ' order is the caller's concern.
                Dim val(1) As Byte
                val(0) = objValue(41)
                val(1) = objValue(42)
                Return val
            End Get
            Set(ByVal value() As Byte)
                ' This setter checks no length. Extra bytes past index 1 are ignored, and a
                ' one-byte array writes offset 41 before value(1) throws IndexOutOfRangeException.
                objValue(41) = value(0)
                objValue(42) = value(1)
            End Set
        End Property


        ''' <summary>
        ''' Extended General Purpose Identifier (29 byte)
        ''' <para>Lettura/scrittura</para>
        ''' </summary>
        ''' <value>Valori tra 0 e 255</value>
        Public Property objValGP() As Byte()
            Get
                ' Copies the 29 bytes at offsets 43 through 71, the block right after AFI.
                Dim i As Integer
                Dim val(28) As Byte
                For i = 0 To 28
                    val(i) = objValue(43 + i)
                Next
                Return val
            End Get
            Set(ByVal value() As Byte)
                ' Exactly 29 bytes are required, matching the getter's slice.
                If value.Length = 29 Then
                    Dim i As Integer
                    For i = 0 To value.Length - 1
                        objValue(43 + i) = value(i)
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Both directions work on the whole value buffer and none of the field setters' range
        ''' checks apply.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                ' Returns the internal array itself, not a copy, so writes through the result
                ' change this object directly.
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' The caller's array becomes the buffer by reference, so later changes the caller
                ' makes to that array show up here as well.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                ' Access byte, stored as given with no interpretation in this class.
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property


        '----------------------------------------------
        ' DEFAULT VALUES
        '----------------------------------------------
        Public Property objDefAbil() As Integer
            Get
                ' Default enable flag in objDefault(0), which the setter limits to 0 or 1.
                Return objDefault(0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value <= 1 Then
                    ' The range check also keeps the implicit Integer-to-Byte narrowing from
                    ' overflowing.
                    objDefault(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefID_PT() As Integer
            Get
                ' Rebuilds the 16-bit default identifier from objDefault(1) as the high byte and
                ' objDefault(2) as the low byte, placed into a little-endian Int32 buffer. For
                ' example, stored bytes 1 and 2 give 0x0102 = 258.
                Dim i0(3) As Byte
                i0(1) = objDefault(1)
                i0(0) = objDefault(2)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Values are 0 to 65535. BitConverter.GetBytes(258) is {2,1,0,0} in little-endian
                ' order, so objDefault(1)=1 and objDefault(2)=2, which means most significant byte
                ' first in the buffer.
                If Value >= 0 And Value < 65536 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objDefault(1) = i0(1)
                    objDefault(2) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Partenza del PT
        Public Property objDefStartYear() As Integer
            Get
                ' The default start date lives in bytes 3, 4 and 5 as year, month and day. The
                ' year is two digits, 0 to 99.
                Return objDefault(3)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value <= 99 Then
                    objDefault(3) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStartMonth() As Integer
            Get
                Return objDefault(4)
            End Get
            Set(ByVal Value As Integer)
                ' Month 0 is accepted here, and the date fields are checked independently, so
                ' month 2 with day 31 is stored without complaint.
                If Value >= 0 And Value <= 12 Then
                    objDefault(4) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objDefStartDay() As Integer
            Get
                Return objDefault(5)
            End Get
            Set(ByVal Value As Integer)
                ' Day allows 0 to 31, with no check against the chosen month.
                If Value >= 0 And Value <= 31 Then
                    objDefault(5) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefFTD() As Integer
            Get
                Return objDefault(6)
            End Get
            Set(ByVal Value As Integer)
                ' FTD default allows only 1, 2 or 3, and 0 is rejected, unlike the date bytes.
                If Value >= 1 And Value <= 3 Then
                    objDefault(6) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefFirstP() As Byte()
            Get
                Dim i As Integer
                ' The default buffer mirrors the value buffer's offsets: first block at 7, second
                ' at 24, AFI at 41 and GP at 43, so copying one buffer over the other keeps the
                ' fields aligned.
                Dim val(15) As Byte
                For i = 0 To 15
                    val(i) = objDefault(7 + i)
                Next
                Return val
            End Get
            Set(ByVal value() As Byte)
                If value.Length = 16 Then
                    Dim i As Integer
                    For i = 0 To value.Length - 1
                        objDefault(7 + i) = value(i)
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefSecondP() As Byte()
            Get
                Dim i As Integer
                ' Reads the second default block at offsets 24 to 39, like objValSecondP does on
                ' the value buffer.
                Dim val(15) As Byte
                For i = 0 To 15
                    val(i) = objDefault(24 + i)
                Next
                Return val
            End Get
            Set(ByVal value() As Byte)
                If value.Length = 16 Then
                    Dim i As Integer
                    For i = 0 To value.Length - 1
                        objDefault(24 + i) = value(i)
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objDefAFI() As Byte()
            Get
                ' Two default AFI bytes at 41 and 42, returned in stored order.
                Dim val(1) As Byte
                val(0) = objDefault(41)
                val(1) = objDefault(42)
                Return val
            End Get
            Set(ByVal value() As Byte)
                ' As with objValAFI, no length check is made, and a one-byte array writes offset
                ' 41 before failing on value(1).
                objDefault(41) = value(0)
                objDefault(42) = value(1)
            End Set
        End Property


        Public Property objDefGP() As Byte()
            Get
                Dim i As Integer
                ' Copies the 29 default bytes at offsets 43 through 71.
                Dim val(28) As Byte
                For i = 0 To 28
                    val(i) = objDefault(43 + i)
                Next
                Return val
            End Get
            Set(ByVal value() As Byte)
                If value.Length = 29 Then
                    Dim i As Integer
                    For i = 0 To value.Length - 1
                        objDefault(43 + i) = value(i)
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

    End Class


    ''' <summary>
    ''' Partial class for the Periodo di Attivita'
    ''' </summary>
    Public Class PerFat
        ''' <summary>
        ''' Identifier bytes 23 and 0x02 for this object. The three value bytes are day, period and
        ''' month in that order.
        ''' </summary>
        Private objectId() As Byte = {23, &H2}
        ''' <summary>
        ''' Qualifier, which the setter limits to 0 through 6.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Starts as three zero bytes, so validate returns False until day, period and month have
        ''' all been set.
        ''' </summary>
        Private objValue(2) As Byte
        ''' <summary>
        ''' Access byte starts at 15, and objAcc stores any Byte.
        ''' </summary>
        Private objAccess As Byte = 15
        ''' <summary>
        ''' Defaults are day 1, period 1 and month 10, the same byte layout as objValue.
        ''' </summary>
        Private objDefault() As Byte = {1, 1, 10}


        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 7 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValDay() As Integer
            Get
                ' Day of month in byte 0.
                Return objValue(0)
            End Get
            Set(ByVal Value As Integer)
                ' Range 1 to 31 with no check against month length, so day 31 and month 2 can both
                ' be stored.
                If Value >= 1 And Value <= 31 Then
                    objValue(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValPeriod() As Integer
            Get
                Return objValue(1)
            End Get
            Set(ByVal Value As Integer)
                ' Period codes 1, 2, 3, 4 and 6 are allowed. For example, 5 fails the <> 5 test
                ' and 7 fails the upper bound, and both throw.
                If Value >= 1 And Value <= 6 And Value <> 5 Then
                    objValue(1) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValMs() As Integer
            Get
                Return objValue(2)
            End Get
            Set(ByVal Value As Integer)
                ' Month in byte 2, range 1 to 12.
                If Value >= 1 And Value <= 12 Then
                    objValue(2) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objValBytes() As Byte()
            Get
                ' Returns the live buffer, so writing through it bypasses the day, period and
                ' month checks, which is why validate exists.
                Return objValue
            End Get
            Set(ByVal value() As Byte)
                ' Only a 3-byte array is accepted, and it is kept by reference as the new buffer.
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
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        '----------------------------------------------
        ' DEFAULT VALUES
        '----------------------------------------------

        Public Property objDefDay() As Integer
            Get
                Return objDefault(0)
            End Get
            Set(ByVal Value As Integer)
                ' The default setters apply the same ranges as their value counterparts, so
                ' defaults follow the same rules as live values.
                If Value >= 1 And Value <= 31 Then
                    objDefault(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefPeriod() As Integer
            Get
                Return objDefault(1)
            End Get
            Set(ByVal Value As Integer)
                ' Same period rule as objValPeriod: 1 to 6, excluding 5.
                If Value >= 1 And Value <= 6 And Value <> 5 Then
                    objDefault(1) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefMs() As Integer
            Get
                Return objDefault(2)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 1 And Value <= 12 Then
                    objDefault(2) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raw access to the three default bytes, with only a length check on write.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value() As Byte)
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Function validate() As Boolean
            ' Re-applies the three setter ranges to the raw value bytes. For example, {15,5,3}
            ' returns False because the period is 5, while {15,6,3} returns True. Only objValue is
            ' checked, not the defaults.
            If (objValue(0) <= 31 And objValue(0) >= 1) And _
            ((objValue(1) <= 6 And objValue(1) >= 1) And (objValue(1) <> 5)) And _
            (objValue(2) <= 12 And objValue(2) >= 1) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class


    ''' <summary>
    ''' Partial class for the Periodo di Attivita'
    ''' </summary>
    Public Class ID_PT
        ''' <summary>
        ''' Identifier bytes 23 and 0x04. This class has no access byte.
        ''' </summary>
        Private objectId() As Byte = {23, &H4}
        Private objQualificator As Byte                 '1 byte
        ''' <summary>
        ''' Value layout: bytes 0-1, 2-3 and 4-5 hold three 16-bit fields stored high byte first,
        ''' and bytes 6-8 hold a 24-bit field stored high byte first.
        ''' </summary>
        Private objValue(8) As Byte                     '9 byte
        ''' <summary>
        ''' Defaults use the same 9-byte layout as objValue.
        ''' </summary>
        Private objDefault(8) As Byte                   '9 byte
        '----------------------------------------------


        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                ' Qualifier byte, stored as given.
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValPT_c() As Integer
            Get
                ' Reads bytes 0 and 1 as high and low. For example, bytes {0x12,0x34} give 0x1234
                ' = 4660.
                Dim i0(3) As Byte
                i0(1) = objValue(0)
                i0(0) = objValue(1)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Values 0 to 65535. The two low bytes from GetBytes are written swapped so that
                ' the buffer holds the high byte first.
                If Value >= 0 And Value < 65536 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objValue(0) = i0(1)
                    objValue(1) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValPT_pre() As Integer
            Get
                ' Same 16-bit decoding applied to bytes 2 and 3.
                Dim i0(3) As Byte
                i0(1) = objValue(2)
                i0(0) = objValue(3)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value < 65536 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objValue(2) = i0(1)
                    objValue(3) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValPT_f() As Integer
            Get
                ' Same 16-bit decoding applied to bytes 4 and 5.
                Dim i0(3) As Byte
                i0(1) = objValue(4)
                i0(0) = objValue(5)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value < 65536 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objValue(4) = i0(1)
                    objValue(5) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objValDEV() As Integer
            Get
                ' Rebuilds a 24-bit integer with byte 6 as the highest. For example, bytes
                ' {10,12,31} give 10*65536 + 12*256 + 31 = 658463.
                Dim i0(3) As Byte
                i0(2) = objValue(6)
                i0(1) = objValue(7)
                i0(0) = objValue(8)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Values 0 to 16777215, which is 2^24 - 1. Setting 658463 gives GetBytes
                ' {31,12,10,0}, so bytes 6, 7 and 8 become 10, 12 and 31.
                If Value >= 0 And Value < 16777216 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objValue(6) = i0(2)
                    objValue(7) = i0(1)
                    objValue(8) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                ' Returns the live 9-byte buffer, so writes through it skip every range check.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Requires exactly 9 bytes and keeps the caller's array by reference.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        '----------------------------------------------
        ' DEFAULT VALUES
        '----------------------------------------------
        Public Property objDefPT_c() As Integer
            Get
                ' Default counterparts use the same offsets and byte order as the value properties
                ' above.
                Dim i0(3) As Byte
                i0(1) = objDefault(0)
                i0(0) = objDefault(1)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value < 65536 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objDefault(0) = i0(1)
                    objDefault(1) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefPT_pre() As Integer
            Get
                Dim i0(3) As Byte
                i0(1) = objDefault(2)
                i0(0) = objDefault(3)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value < 65536 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objDefault(2) = i0(1)
                    objDefault(3) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefPT_f() As Integer
            Get
                Dim i0(3) As Byte
                i0(1) = objDefault(4)
                i0(0) = objDefault(5)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 And Value < 65536 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objDefault(4) = i0(1)
                    objDefault(5) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefDEV() As Integer
            Get
                Dim i0(3) As Byte
                ' 24-bit default rebuilt from bytes 6 to 8, highest byte first, as in objValDEV.
                i0(2) = objDefault(6)
                i0(1) = objDefault(7)
                i0(0) = objDefault(8)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Default 24-bit range is 0 to 16777215, written high byte first into bytes 6 to
                ' 8.
                If Value >= 0 And Value < 16777216 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objDefault(6) = i0(2)
                    objDefault(7) = i0(1)
                    objDefault(8) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                ' Returns the live default buffer, with no copy.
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
            ' Tests only the high byte of each 16-bit field against 99, so a field passes up to
            ' 99*256 + 255 = 25599. Only the value buffer is checked.
            If objValue(0) >= 0 And objValue(0) <= 99 And _
            objValue(2) >= 0 And objValue(2) <= 99 And _
            objValue(4) >= 0 And objValue(4) <= 99 Then
                Try
                    ' Treats bytes 6, 7 and 8 as year, month and day, and any constructor
                    ' exception returns False. For example, {10,12,31} builds year 10, December 31
                    ' and passes, while {10,2,31} or a month byte of 0 or 13 throws and gives
                    ' False. A year byte of 0 also throws, because DateTime needs year 1 or later.
                    Dim ts As DateTime = New DateTime(objValue(6), objValue(7), objValue(8), 0, 0, 0)
                Catch ex As Exception
                    Return False
                End Try
                Return True
            Else
                Return False
            End If
        End Function
    End Class


    ''' <summary>
    ''' Partial class for DC_Servizi
    ''' </summary>
    Public Class C_Servizi
        ''' <summary>
        ''' Identifier bytes 0x80 and 0x00 for this object.
        ''' </summary>
        Private objectId() As Byte = {&H80, 0}      '  80/00
        Private objQualificator As Byte             ' qualificatore
        ''' <summary>
        ''' Encoder used by both number properties to convert between the string and bytes 1 to 20.
        ''' </summary>
        Private utf8 As New UTF8Encoding
        ''' <summary>
        ''' Byte 0 is the type code and bytes 1 to 20 are the UTF-8 number, padded with zeros.
        ''' </summary>
        Private objValue(20) As Byte                ' 21 byte

        ''' <summary>
        ''' Access byte starts at 15, and objAcc stores any Byte.
        ''' </summary>
        Private objAccess As Byte = 15
        Private objDefault(20) As Byte              ' 21 byte

        '----------------------------------------------

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValType() As Byte
            Get
                ' Type code in byte 0.
                Return objValue(0)
            End Get
            Set(ByVal Value As Byte)
                ' Type codes 0 to 6 and 128 to 254 are allowed. For example, 7, 127 and 255 all
                ' throw, and they throw with the Qualificator error message rather than the value
                ' message.
                If (Value >= 0 And Value <= 6) Or (Value >= 128 And Value <= 254) Then
                    objValue(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValNumber() As String
            Get
                ' Decodes all 21 bytes, type byte included, and then drops the first character.
                ' Zero padding comes back as trailing U+0000 characters, because the result is not
                ' trimmed.
                Return utf8.GetString(objValue).Substring(1)
            End Get
            Set(ByVal value As String)
                Dim i0() As Byte
                ' Encodes the string to UTF-8. For example, "12345" gives 5 bytes, which go to
                ' offsets 1 to 5, and offsets 6 to 20 are cleared to 0.
                i0 = utf8.GetBytes(value)
                ' The limit is 20 encoded bytes, not characters, so multi-byte characters use up
                ' the room faster. Anything longer throws and leaves the buffer unchanged.
                If i0.Length <= objValue.Length - 1 Then
                    Dim i As Integer
                    For i = 0 To objValue.Length - 2
                        If i < i0.Length Then
                            objValue(i + 1) = i0(i)
                        Else
                            ' Clearing the tail stops a shorter number from leaving bytes of an
                            ' earlier, longer one in place.
                            objValue(i + 1) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                ' Returns the live buffer, with type and number bytes together.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Requires exactly 21 bytes and keeps the array by reference.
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
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        '----------------------------------------------
        ' DEFAULT VALUES
        '----------------------------------------------
        Public Property objDefType() As Byte
            Get
                Return objDefault(0)
            End Get
            Set(ByVal Value As Byte)
                ' Same type-code ranges as objValType, applied to byte 0 of the defaults.
                If (Value >= 0 And Value <= 6) Or (Value >= 128 And Value <= 254) Then
                    objDefault(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefNumber() As String
            Get
                ' Decoded the same way as objValNumber, so trailing NUL padding is kept here as
                ' well.
                Return utf8.GetString(objDefault).Substring(1)
            End Get
            Set(ByVal value As String)
                Dim i0() As Byte
                i0 = utf8.GetBytes(value)
                ' Same 20-byte limit, with padding written into the default buffer.
                If i0.Length <= objDefault.Length - 1 Then
                    Dim i As Integer
                    For i = 0 To objDefault.Length - 2
                        If i < i0.Length Then
                            objDefault(i + 1) = i0(i)
                        Else
                            objDefault(i + 1) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                ' Returns the live default buffer, with no copy.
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
            ' The result depends on whether byte 1, the first number byte, is nonzero. An empty
            ' number string leaves it 0 and fails, because the number setter zero-fills bytes 1 to
            ' 20.
            If objValue(0) >= 0 And objValue(1) <> 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Partial class for EventHistory
    ''' </summary>
    Public Class template
        Private objectId(1) As Byte
        ''' <summary>
        ''' Qualifier limited to 0 to 6. Its low three bits are the decimal exponent that validate
        ''' uses.
        ''' </summary>
        Private objQualificator As Byte  ' qualificatore (1 byte)
        ''' <summary>
        ''' A 24-bit unsigned value stored high byte first. The default buffer uses the same layout.
        ''' </summary>
        Private objValue(2) As Byte      ' 3 byte
        ''' <summary>
        ''' Access byte starts at 15, and objAcc stores any Byte.
        ''' </summary>
        Private objAccess As Byte = 15
        Private objDefault(2) As Byte    ' 3 byte


        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 7 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As Integer
            Get
                Dim i0(3) As Byte
                ' Reassembles the three bytes with objValue(0) as the highest. For example,
                ' {0x01,0x11,0x70} gives 0x011170 = 70000.
                i0(2) = objValue(0)
                i0(1) = objValue(1)
                i0(0) = objValue(2)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Values 0 to 16777215. For 70000, GetBytes gives {0x70,0x11,0x01,0}, which is
                ' stored as {0x01,0x11,0x70}.
                If Value >= 0 And Value < 16777216 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objValue(0) = i0(2)
                    objValue(1) = i0(1)
                    objValue(2) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                ' Returns the live 3-byte buffer, so writes through it skip the 24-bit range
                ' check.
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Requires exactly 3 bytes and keeps the caller's array by reference.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        '----------------------------------------------
        ' DEFAULT VALUES
        '----------------------------------------------
        Public Property objDef() As Integer
            Get
                Dim i0(3) As Byte
                ' Same 24-bit, high-byte-first decoding as objVal, over the default buffer.
                i0(2) = objDefault(0)
                i0(1) = objDefault(1)
                i0(0) = objDefault(2)
                Return BitConverter.ToInt32(i0, 0)
            End Get
            Set(ByVal Value As Integer)
                ' Default range matches objVal, 0 to 16777215.
                If Value >= 0 And Value < 16777216 Then
                    Dim i0() As Byte = BitConverter.GetBytes(Value)
                    objDefault(0) = i0(2)
                    objDefault(1) = i0(1)
                    objDefault(2) = i0(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                ' Returns the live default buffer, with no copy.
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
            ' Rebuilds the raw 24-bit value into the low three bytes of an Int32 whose top byte
            ' stays zero, so the integer is in 0 to 16777215.
            Dim _temp(3) As Byte
            _temp(2) = objValue(0)
            _temp(1) = objValue(1)
            _temp(0) = objValue(2)
            ' Scales by 10 raised to the low three qualifier bits. For example, raw 12345 with
            ' qualifier 2 gives 12345 / 100 = 123.45. The test then checks that the scaled value
            ' is not negative.
            Dim _value As Double = BitConverter.ToInt32(_temp, 0) / (Math.Pow(10, (objQualificator And &H7)))
            If _value >= 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

End Class
