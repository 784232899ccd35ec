' Defines fixed-width parameter objects nested in clsCtrObj, each holding a value, a default, a
' qualifier byte and an access byte. ALL_PA exposes one combined default block as typed slices at
' fixed offsets. The standalone classes each own a separately sized value and default array plus a
' two-byte identifier. Text fields are stored as UTF-8 in fixed byte arrays: writes are
' zero-padded and rejected with ApplicationException when too long, and reads return the padding
' too. Numeric fields are packed most-significant byte first by reversing BitConverter output.
' Byte-array properties hand out and take in the arrays themselves, so callers share state with
' the object.
Imports System.Text


Partial Public Class clsCtrObj

    Partial Public Class ALL_PA

#Region "3.11 (Set Parameters II)"

#Region "3.11.a Value"

        ''' <summary>
        ''' Accepts only an array of exactly the current length and keeps the caller's array
        ''' reference rather than copying it, so later changes made by the caller show through here.
        ''' The getter also returns the live array. Any other length raises ApplicationException and
        ''' leaves the old array in place.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal value() As Byte)
                If value.Length = objValue.Length Then
                    Me.objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.b Access"
        ''' <summary>
        ''' The test spans 0 through 255, the whole Byte range, so every value a caller can pass is
        ''' stored.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.c Default"
        ''' <summary>
        ''' Maps bytes 0 to 11 of the combined default block to a string. With the following
        ''' properties, the block is laid out end to end as 12, 5, 4, 6, 3 and 4 bytes at offsets 0,
        ''' 12, 17, 21, 27 and 30, with a single byte at 34. These are the same widths as the
        ''' standalone CCODE, CIA, CCA, VF, CAP and VS_PRO classes below.
        ''' </summary>
        Public Property objDefCCODE() As String
            Get
                Dim temp(11) As Byte
                Dim i As Integer
                For i = 0 To temp.Length - 1
                    temp(i) = 0
                Next
                ' Copies exactly the 12-byte slice, so bytes belonging to the next slice never
                ' leak into this string.
                Array.Copy(Me.objDefault, 0, temp, 0, 12)
                ' Zero padding is not trimmed. A stored "AB" comes back as "AB" followed by ten
                ' U+0000 characters, so callers comparing strings must strip them.
                Return utf8.GetString(temp)
            End Get
            Set(ByVal Value As String)
                Dim temp() As Byte
                ' The limit counts UTF-8 bytes, not characters: a two-byte character such as "é"
                ' uses two of the 12 positions.
                temp = utf8.GetBytes(Value)
                ' When the value is too long nothing is written, so the slice never holds a
                ' partial value.
                If temp.Length <= 12 Then
                    ' Writes all 12 positions every time, zero-filling past the encoded bytes so a
                    ' shorter value erases the tail of a longer one. For example, "ABCDEF" over
                    ' "ABCDEFGHIJ" leaves bytes 6 to 11 at zero.
                    For i = 0 To 11
                        If i < temp.Length Then
                            Me.objDefault(i) = temp(i)
                        Else
                            Me.objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses the same scheme as objDefCCODE for the five bytes at offsets 12 to 16. The getter
        ''' copies from offset 12 into a 5-byte buffer, and the setter adds 12 to each index.
        ''' </summary>
        Public Property objDefCIA() As String
            Get
                Dim temp(4) As Byte
                Dim i As Integer
                For i = 0 To temp.Length - 1
                    temp(i) = 0
                Next
                Array.Copy(Me.objDefault, 12, temp, 0, 5)
                Return utf8.GetString(temp)
            End Get
            Set(ByVal Value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(Value)
                If temp.Length <= 5 Then
                    For i = 0 To 4
                        If i < temp.Length Then
                            ' The offset of 12 moves writes into the CIA slice. Since at most five
                            ' bytes are written, nothing reaches offset 17, where the CCA slice
                            ' begins.
                            Me.objDefault(i + 12) = temp(i)
                        Else
                            Me.objDefault(i + 12) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Handles the four bytes at offsets 17 to 20, in the same pad-or-reject manner as the
        ''' slices before it.
        ''' </summary>
        Public Property objDefCCA() As String
            Get
                Dim temp(3) As Byte
                Dim i As Integer
                For i = 0 To temp.Length - 1
                    temp(i) = 0
                Next
                Array.Copy(Me.objDefault, 17, temp, 0, 4)
                Return utf8.GetString(temp)
            End Get
            Set(ByVal Value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(Value)
                If temp.Length <= 4 Then
                    For i = 0 To 3
                        If i < temp.Length Then
                            ' With at most four bytes written from offset 17, the last write lands
                            ' on offset 20, just before the VF slice at 21.
                            Me.objDefault(i + 17) = temp(i)
                        Else
                            Me.objDefault(i + 17) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Handles the six bytes at offsets 21 to 26. A six-byte UTF-8 value fills the slice with
        ''' no zero padding left.
        ''' </summary>
        Public Property objDefVF() As String
            Get
                Dim temp(5) As Byte
                Dim i As Integer
                For i = 0 To temp.Length - 1
                    temp(i) = 0
                Next
                Array.Copy(Me.objDefault, 21, temp, 0, 6)
                Return utf8.GetString(temp)
            End Get
            Set(ByVal Value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(Value)
                If temp.Length <= 6 Then
                    For i = 0 To 5
                        If i < temp.Length Then
                            Me.objDefault(i + 21) = temp(i)
                        Else
                            Me.objDefault(i + 21) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Handles the three bytes at offsets 27 to 29. For example, "ÀB" encodes to three UTF-8
        ''' bytes and fits, while "ÀÀ" encodes to four and is rejected.
        ''' </summary>
        Public Property objDefCAP() As String
            Get
                Dim temp(2) As Byte
                Dim i As Integer
                For i = 0 To temp.Length - 1
                    temp(i) = 0
                Next
                Array.Copy(Me.objDefault, 27, temp, 0, 3)
                Return utf8.GetString(temp)
            End Get
            Set(ByVal Value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(Value)
                If temp.Length <= 3 Then
                    For i = 0 To 2
                        If i < temp.Length Then
                            Me.objDefault(i + 27) = temp(i)
                        Else
                            Me.objDefault(i + 27) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Handles the four bytes at offsets 30 to 33, ending just before the single byte at 34
        ''' used by objDefSYNCT.
        ''' </summary>
        Public Property objDefVS_PRO() As String
            Get
                Dim temp(3) As Byte
                Dim i As Integer
                For i = 0 To temp.Length - 1
                    temp(i) = 0
                Next
                Array.Copy(Me.objDefault, 30, temp, 0, 4)
                Return utf8.GetString(temp)
            End Get
            Set(ByVal Value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(Value)
                If temp.Length <= 4 Then
                    For i = 0 To 3
                        If i < temp.Length Then
                            Me.objDefault(i + 30) = temp(i)
                        Else
                            Me.objDefault(i + 30) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes offset 34 as a raw byte with no text encoding. Only 0, 1 and 2 are
        ''' accepted, the same range SYNCT.validate and this class's validate check.
        ''' </summary>
        Public Property objDefSYNCT() As Byte
            Get
                Return Me.objDefault(34)
            End Get
            Set(ByVal Value As Byte)
                If (Value <= 2) Then
                    Me.objDefault(34) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Replaces the whole default block at once. The slice properties above read and write this
        ''' same array, so a replacement must follow the offsets given at objDefCCODE and be exactly
        ''' as long as the current block.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal value() As Byte)
                If value.Length = Me.objDefault.Length Then
                    Me.objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Checks only byte 34 of the value block, the position that matches the single-byte slot
        ''' in the default layout. The text slices are not examined, and a byte of 3 or more makes
        ''' the result False.
        ''' </summary>
        Public Function validate() As Boolean

            If (Me.objValue(34) <= 2) = True Then
                validate = True
            Else
                validate = False
            End If
        End Function

#End Region
    End Class

    ''' <summary>
    ''' Holds a 12-byte UTF-8 text value and a default of the same width, the width ALL_PA uses for
    ''' its first default slice.
    ''' </summary>
    Public Class CCODE
        ''' <summary>
        ''' Two-byte identifier. The first byte, &amp;H9, is shared by all the standalone classes in
        ''' this file, and the second byte tells them apart.
        ''' </summary>
        Private objectId() As Byte = {&H9, &H1}

        Private objQualificator As Byte
        ''' <summary>
        ''' Each instance has its own encoder, which objVal and objDef use for both encoding and
        ''' decoding.
        ''' </summary>
        Private utf8 As New UTF8Encoding
        Private objValue(11) As Byte

        ''' <summary>
        ''' The access byte starts at &amp;HF until objAcc replaces it.
        ''' </summary>
        Private objAccess As Byte = &HF
        Private objDefault(11) As Byte

#Region "Object Name"
        ''' <summary>
        ''' Returns the identifier array itself, so a caller writing into the result changes this
        ''' instance's identifier.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
#End Region

#Region "3.11.a Qualificator"

        ''' <summary>
        ''' Any byte is accepted, since the test covers the full 0 to 255 range.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.b Value"

        ''' <summary>
        ''' The getter decodes all 12 bytes, so trailing padding appears as U+0000 characters. The
        ''' setter encodes as UTF-8 and rejects anything over 12 bytes without touching the array.
        ''' Otherwise it overwrites every position and zero-fills the rest.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(Me.objValue)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < temp.Length Then
                            objValue(i) = temp(i)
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
        ''' Swaps in the caller's array only when it is 12 bytes long, keeping it by reference. Such
        ''' an array may hold bytes that are not valid UTF-8, which objVal then decodes as
        ''' replacement characters.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objValue.Length Then
                    Me.objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

#End Region

#Region "3.11.b Access"
        ''' <summary>
        ''' Stores any byte; the bounds test admits the full Byte range.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.c Default"

        ''' <summary>
        ''' Works like objVal but on the separate default array, so setting one never alters the
        ''' other.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(Me.objDefault)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < temp.Length Then
                            objDefault(i) = temp(i)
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
        ''' Requires exactly 12 bytes. The stored array is the caller's own, so later writes by the
        ''' caller show through objDef.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objDefault.Length Then
                    Me.objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Returns True with no check, so every 12-byte text counts as valid.
        ''' </summary>
        Public Function validate() As Boolean
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Same shape as CCODE, but with five-byte value and default arrays matching ALL_PA's CIA
    ''' slice.
    ''' </summary>
    Public Class CIA
        Private objectId() As Byte = {&H9, &H2}

        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        ''' <summary>
        ''' VB array declarations give the upper index, so (4) creates five elements.
        ''' </summary>
        Private objValue(4) As Byte

        Private objAccess As Byte = &HF
        Private objDefault(4) As Byte

#Region "Object Name"
        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
#End Region

#Region "3.11.a Qualificator"

        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.b Value"

        ''' <summary>
        ''' "12345" fills all five bytes exactly, while "123456" encodes to six bytes and throws,
        ''' leaving the old value intact.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(Me.objValue)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < temp.Length Then
                            objValue(i) = temp(i)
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
        ''' Accepts a replacement only of length five and keeps the reference, so the getter and
        ''' later callers see the same array.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objValue.Length Then
                    Me.objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

#End Region

#Region "3.11.b Access"
        ''' <summary>
        ''' Any byte is stored as the access value.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.c Default"

        ''' <summary>
        ''' Same pad-or-reject rule as objVal, applied to the five-byte default array.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(Me.objDefault)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < temp.Length Then
                            objDefault(i) = temp(i)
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
        ''' Requires exactly five bytes, keeping objDef's fixed width.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objDefault.Length Then
                    Me.objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Returns True without inspecting the value.
        ''' </summary>
        Public Function validate() As Boolean
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Holds a four-byte value and a four-byte default, the widths of ALL_PA's slice at offset 17.
    ''' </summary>
    Public Class CCA
        Private objectId() As Byte = {&H9, &H3}

        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        Private objValue(3) As Byte

        Private objAccess As Byte = &HF
        Private objDefault(3) As Byte

#Region "Object Name"
        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
#End Region

#Region "3.11.a Qualificator"

        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.b Value"

        ''' <summary>
        ''' A four-byte limit: "AB" is stored as A, B, 0, 0 and decodes back with two U+0000
        ''' characters.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(Me.objValue)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < temp.Length Then
                            objValue(i) = temp(i)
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
        ''' The setter parameter is named BV but behaves as in the other classes: only a four-byte
        ''' array is accepted, and it is kept by reference.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(BV() As Byte)
                If BV.Length = objValue.Length Then
                    Me.objValue = BV
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

#End Region

#Region "3.11.b Access"
        ''' <summary>
        ''' Any byte is stored as the access value.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.c Default"

        ''' <summary>
        ''' Same encoding and zero-fill rules as objVal, applied to the default array.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(Me.objDefault)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < temp.Length Then
                            objDefault(i) = temp(i)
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
        ''' Requires exactly four bytes and keeps the caller's array.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objDefault.Length Then
                    Me.objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Returns True without inspecting the value.
        ''' </summary>
        Public Function validate() As Boolean
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Holds a six-byte text value and default, matching ALL_PA's slice at offsets 21 to 26.
    ''' </summary>
    Public Class VF
        Private objectId() As Byte = {&H9, &H4}

        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        Private objValue(5) As Byte

        Private objAccess As Byte = &HF
        Private objDefault(5) As Byte

#Region "Object Name"
        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
#End Region

#Region "3.11.a Qualificator"

        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.b Value"

        ''' <summary>
        ''' The six-byte limit counts UTF-8 bytes, so three two-byte characters fill the field
        ''' completely.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(Me.objValue)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < temp.Length Then
                            objValue(i) = temp(i)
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
        ''' Accepts only a six-byte array, kept by reference.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objValue.Length Then
                    Me.objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

#End Region

#Region "3.11.b Access"
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.c Default"

        ''' <summary>
        ''' Same rules as objVal, on the separate six-byte default.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(Me.objDefault)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < temp.Length Then
                            objDefault(i) = temp(i)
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
        ''' Requires exactly six bytes.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objDefault.Length Then
                    Me.objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Returns True without inspecting the value.
        ''' </summary>
        Public Function validate() As Boolean
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Holds a three-byte text value and default, matching ALL_PA's slice at offsets 27 to 29.
    ''' </summary>
    Public Class CAP

        ''' <summary>
        ''' The second identifier byte is &amp;H5. The next class uses &amp;H7, so identifiers are
        ''' not consecutive across this file.
        ''' </summary>
        Private objectId() As Byte = {&H9, &H5}

        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        Private objValue(2) As Byte

        Private objAccess As Byte = &HF
        Private objDefault(2) As Byte

#Region "Object Name"
        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
#End Region

#Region "3.11.a Qualificator"

        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.b Value"

        ''' <summary>
        ''' "123" fits exactly, while "12é" encodes to four bytes and is rejected.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(Me.objValue)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < temp.Length Then
                            objValue(i) = temp(i)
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
        ''' Accepts only a three-byte array, kept by reference.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objValue.Length Then
                    Me.objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

#End Region

#Region "3.11.b Access"
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.c Default"

        ''' <summary>
        ''' Same pad-or-reject rule on the three-byte default.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(Me.objDefault)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < temp.Length Then
                            objDefault(i) = temp(i)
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
        ''' Requires exactly three bytes.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objDefault.Length Then
                    Me.objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Returns True without inspecting the value.
        ''' </summary>
        Public Function validate() As Boolean
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Holds a four-byte text value and default. Unlike the other text classes, its validate
    ''' imposes a format on the value.
    ''' </summary>
    Public Class VS_PRO
        Private objectId() As Byte = {&H9, &H7}

        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        Private objValue(3) As Byte

        Private objAccess As Byte = &HF
        Private objDefault(3) As Byte

#Region "Object Name"
        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
#End Region

#Region "3.11.a Qualificator"

        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.b Value"

        ''' <summary>
        ''' Writes pad with zero bytes, which matters for validate: a three-character value leaves a
        ''' U+0000 in the fourth position.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(Me.objValue)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < temp.Length Then
                            objValue(i) = temp(i)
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
        ''' Accepts only four bytes, kept by reference. Bytes set here bypass the encoding step but
        ''' are still decoded by validate.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objValue.Length Then
                    Me.objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


#End Region

#Region "3.11.b Access"
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.c Default"


        ''' <summary>
        ''' Same pad-or-reject rule on the four-byte default. validate never looks at the default,
        ''' so any text up to four bytes is accepted.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(Me.objDefault)
            End Get
            Set(ByVal value As String)
                Dim temp() As Byte
                temp = utf8.GetBytes(value)
                If temp.Length <= Me.objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < temp.Length Then
                            Me.objDefault(i) = temp(i)
                        Else
                            Me.objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Requires exactly four bytes.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objDefault.Length Then
                    Me.objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Decodes the four value bytes and accepts only text whose first character is "R" and
        ''' whose next three characters are numeric to IsNumeric. "R123" passes. "R12" fails because
        ''' its padding byte decodes to U+0000, which is not numeric.
        ''' </summary>
        Public Function validate() As Boolean

            Dim VS_PRO As String = utf8.GetString(objValue)

            ' AndAlso guards the indexing: if multi-byte UTF-8 sequences decode to fewer than four
            ' characters, the right side is skipped and no index error occurs. The inner And
            ' operators evaluate all four tests once the length passes.
            If VS_PRO.Length >= 4 AndAlso (VS_PRO(0) = "R" And IsNumeric(VS_PRO(1)) And IsNumeric(VS_PRO(2)) And IsNumeric(VS_PRO(3))) = True Then
                validate = True
            Else
                validate = False
            End If

        End Function
    End Class

    ''' <summary>
    ''' Holds a single-byte value and default rather than arrays, so it has no encoder and no
    ''' byte-array properties.
    ''' </summary>
    Public Class SYNCT

        Private objectId() As Byte = {&H9, &H9}

        Private objQualificator As Byte
        Private objValue As Byte

        Private objAccess As Byte = &HF
        Private objDefault As Byte

#Region "Object Name"
        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
#End Region

#Region "3.11.a Qualificator"

        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.b Value"

        ''' <summary>
        ''' Stores any byte without a range check. Values above 2 are caught only when validate is
        ''' called.
        ''' </summary>
        Public Property objVal() As Byte
            Get
                Return Me.objValue
            End Get
            Set(ByVal value As Byte)
                Me.objValue = value
            End Set
        End Property

#End Region

#Region "3.11.b Access"
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.c Default"


        ''' <summary>
        ''' Stores any byte. ALL_PA.objDefSYNCT limits its copy of this default to 0 through 2, but
        ''' this setter does not.
        ''' </summary>
        Public Property objDef() As Byte
            Get
                Return Me.objDefault
            End Get
            Set(ByVal value As Byte)
                Me.objDefault = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Accepts 0, 1 and 2. The lower bound holds for every Byte, so in effect only values of 3
        ''' and above fail.
        ''' </summary>
        Public Function validate() As Boolean

            If (Me.objValue >= 0 And Me.objValue <= 2) Then
                validate = True
            Else
                validate = False
            End If

        End Function
    End Class

    ''' <summary>
    ''' Holds three-byte value and default arrays. Byte 0 is a type flag limited to 0 or 1, and
    ''' bytes 1 and 2 hold a 16-bit number with byte 1 as the high part.
    ''' </summary>
    Public Class EMsize

        Private objectId() As Byte = {&H9, &H11}

        Private objQualificator As Byte
        Private objValue(2) As Byte

        Private objAccess As Byte = &HF
        Private objDefault(2) As Byte

#Region "Object Name"
        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
#End Region

#Region "3.11.a Qualificator"

        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Unlike the other classes, the qualifier is limited to 0 through 6, and 7 or more
                ' throws.
                If ((Value >= 0) And (Value < 7)) Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.b Value"
        ''' <summary>
        ''' Only &amp;H0 and &amp;H1 are accepted. Any other byte throws and leaves byte 0
        ''' unchanged.
        ''' </summary>
        Public Property objValType() As Byte
            Get
                Return Me.objValue(0)
            End Get
            Set(ByVal value As Byte)
                If value = &H0 Or value = &H1 Then
                    Me.objValue(0) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Builds a four-byte buffer with objValue(2) as the lowest byte and objValue(1) next, so
        ''' on a little-endian host BitConverter.ToInt32 yields objValue(1) * 256 + objValue(2). The
        ''' result lies between 0 and 65535.
        ''' </summary>
        <System.CLSCompliant(False)> _
        Public Property objValRecord() As Integer
            Get
                Dim temp(3) As Byte
                temp(1) = objValue(1)
                temp(0) = objValue(2)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' The range 0 to 65535 fits in two bytes. For example, 300 is &H012C, so GetBytes
                ' on a little-endian host gives &H2C, &H01, 0, 0, and objValue(1) becomes &H01
                ' while objValue(2) becomes &H2C. Out-of-range input throws before either byte
                ' changes.
                If value >= 0 And value < 65536 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(1) = temp(1)
                    objValue(2) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Accepts only a three-byte array, kept by reference. It can carry a type byte other than
        ''' 0 or 1, since objValType's check is bypassed.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objValue.Length Then
                    Me.objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.b Access"
        ''' <summary>
        ''' Any byte is stored as the access value.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "3.11.c Default"
        ''' <summary>
        ''' Default counterpart of objValType with the same 0-or-1 rule.
        ''' </summary>
        Public Property objDefType() As Byte
            Get
                Return Me.objDefault(0)
            End Get
            Set(ByVal value As Byte)
                If value = &H0 Or value = &H1 Then
                    Me.objDefault(0) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default counterpart of objValRecord, using the same byte order: objDefault(1) is the
        ''' high byte and objDefault(2) the low byte.
        ''' </summary>
        <System.CLSCompliant(False)> _
        Public Property objDefRecord() As Integer
            Get
                Dim temp(3) As Byte
                temp(1) = objDefault(1)
                temp(0) = objDefault(2)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' For example, 65535 stores &HFF in both bytes, while 65536 throws.
                If value >= 0 And value < 65536 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objDefault(1) = temp(1)
                    objDefault(2) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Requires exactly three bytes, kept by reference.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value() As Byte)
                If Value.Length = objDefault.Length Then
                    Me.objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Combines byte 1 times 256 with byte 0 as a Double. Both bytes are unsigned, so the total
        ''' lies between 0 and 65535 and the non-negative test passes for any content.
        ''' </summary>
        Public Function validate() As Boolean

            Dim temp As Double = objValue(1) * 256.0 + objValue(0)
            If (temp >= 0) Then
                validate = True
            Else
                validate = False
            End If

        End Function
    End Class

    Partial Public Class ID_SFTW

        ''' <summary>
        ''' Identifier &amp;H9, &amp;H25. The value is an 11-byte array, while the default is a
        ''' single byte.
        ''' </summary>
        Private objectId() As Byte = {&H9, &H25}

        Private objQualificator As Byte
        ''' <summary>
        ''' Bytes 0 to 3 hold the 32-bit number read and written by objValSoftC. The remaining bytes
        ''' are not touched by the members shown here.
        ''' </summary>
        Private objValue(10) As Byte

        Private objAccess As Byte = &HF
        Private objDefault As Byte

#Region "Object Name"
        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
#End Region

#Region "Qualificator"

        ''' <summary>
        ''' Any byte is accepted as the qualifier.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If ((Value >= 0) And (Value < 256)) Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "Value"
        ''' <summary>
        ''' The getter reverses bytes 0 to 3 into a little-endian buffer, so objValue(0) is the most
        ''' significant byte. For example, 01 02 03 04 reads as &amp;H01020304, which is 16909060. A
        ''' first byte of &amp;H80 or more produces a negative Integer, because ToInt32 is signed.
        ''' </summary>
        <CLSCompliant(False)> _
        Public Property objValSoftC() As Integer
            Get
                Dim temp(3) As Byte
                temp(3) = objValue(0)
                temp(2) = objValue(1)
                temp(1) = objValue(2)
                temp(0) = objValue(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Negative values are rejected, and any non-negative Integer is below the upper
                ' limit. The GetBytes output is reversed so that objValue(0) receives the most
                ' significant byte, matching the getter.
                If value >= 0 And value < 4294967296 Then
                    Dim temp() As Byte = BitConverter.GetBytes(value)
                    objValue(0) = temp(3)
                    objValue(1) = temp(2)
                    objValue(2) = temp(1)
                    objValue(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region
    End Class

End Class
