' Keeps the state of several control objects as byte arrays, each class holding a current-value
' array and a parallel default array plus an identifier and a qualifier byte. The text classes put
' a type code in byte 0 and UTF-8 text in the bytes after it, zero-padded, and expose the same
' bytes both as strings and as raw arrays; their validate looks only at the first text byte. WU
' packs two 16-bit big-endian words and sixteen hour and minute bytes for four time windows into
' 20 bytes, each reachable through its own range-checked property. TOses_0 holds one 24-bit
' big-endian number in three bytes. Setters check a range or a length and throw
' ApplicationException with shared message constants, leaving the stored bytes untouched when they
' throw.
Imports System.Text

Partial Public Class clsCtrObj

    Partial Public Class Ntlf_S_1
        'oggetto controlli Numberic test String length 1
        'Access Levels -- All -- Only none SET Access
        'Default value 0 [0,0,0]

        Public Property objValNumber() As String
            Get
                ' Decodes the whole array, type byte included, then drops the first character,
                ' which stands for byte 0 when that byte is below 128. The zero padding left by
                ' the setter decodes to NUL characters that are kept, so for ASCII text the string
                ' is as long as the array minus one, not as long as the text that was set.
                Dim l_str As String = utf8.GetString(objValue)
                Return l_str.Substring(1)
            End Get
            Set(ByVal Value As String)
                'l'ID deve essere inserito nell'oggetto dall'esterno
                'viene sovrascritto a partire da dalla socndo posizione con la codifica
                Dim myarray() As Byte = utf8.GetBytes(Value)
                ' The limit counts UTF-8 bytes, not characters, so each non-ASCII character uses
                ' two or more slots. Byte 0, the type code, is never written here, so type and
                ' text can be set in either order.
                If myarray.Length <= objValue.Length - 1 Then
                    ' Every slot from index 1 to the end is written, encoded bytes first and zeros
                    ' after, so a short string fully replaces a longer one stored earlier.
                    For i As Integer = 0 To objValue.Length - 2
                        If i < myarray.Length Then
                            objValue(i + 1) = myarray(i)
                        Else
                            objValue(i + 1) = 0
                        End If
                    Next
                Else
                    ' A string that is too long throws before any slot is changed, so the earlier
                    ' text stays as it was.
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                ' Returns the stored array itself, not a copy, so writing into the returned array
                ' changes this object directly.
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Only an array of exactly the current length is accepted, and it becomes the
                ' stored array by reference; the caller's array and this object share the same
                ' bytes afterwards.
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
                ' The check spans the whole Byte range, so every access level passed in is stored.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property


        Public Property objDefType() As Byte
            Get
                ' Byte 0 of the default array holds the default type code; objDefNumber reads and
                ' writes only the bytes after it.
                Return objDefault(0)
            End Get
            Set(ByVal Value As Byte)
                ' This class accepts default type codes 0 to 9, wider than the 0 to 6 of the other
                ' text classes. Codes 128 to 254 are accepted as well, and 255, the empty string.
                If (Value >= 0 And Value <= 9) Or _
                       (Value >= 128 And Value <= 254) Or Value = 255 Then
                    objDefault(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefNumber() As String
            Get
                ' Decodes the default array exactly as objValNumber decodes the value array,
                ' dropping the character for the type byte and keeping the NUL padding.
                Dim l_str As String = utf8.GetString(objDefault)
                Return l_str.Substring(1)
            End Get
            Set(ByVal Value As String)
                'l'ID deve essere inserito nell'oggetto dall'esterno
                'viene sovrascritto a partire da dalla socndo posizione con la codifica
                Dim myarray() As Byte = utf8.GetBytes(Value)
                ' Same byte-count limit and zero fill as objValNumber; byte 0, set through
                ' objDefType, is left as it is.
                If myarray.Length <= objDefault.Length - 1 Then
                    For i As Integer = 0 To objDefault.Length - 2
                        If i < myarray.Length Then
                            objDefault(i + 1) = myarray(i)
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
                ' Returns the live default array, not a copy.
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' The passed array must have the current length and is stored by reference, type
                ' byte included.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Function validate() As Boolean
            ' A Byte is never negative, so the result rests on byte 1 alone: False for a new
            ' object or after an empty string was stored, because the setter then zeroes every
            ' text slot, and True once a string whose first encoded byte is non-zero has been
            ' written. The default array plays no part.
            If objValue(0) >= 0 And objValue(1) <> 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Text control whose members repeat Ntlf_S_1, with both arrays declared here as 21 bytes and
    ''' with the default type limited to the same codes as the value type.
    ''' </summary>
    Public Class Ntlf_C_1
        'oggetto controlli Numberic test Character length 1
        'Access Levels -- All -- Only none SET Access
        'Default value 0 [0,0,0]

        Private objectId() As Byte = {14, 49}
        ''' <summary>
        ''' Qualifier byte; it starts at 0 and no other member here reads it.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' One encoder per object, used for both directions of the conversion between string and
        ''' bytes.
        ''' </summary>
        Private utf8 As New UTF8Encoding()
        ''' <summary>
        ''' objValue(20) declares 21 bytes: index 0 for the type code and indexes 1 to 20 for text,
        ''' so at most 20 UTF-8 bytes of text fit.
        ''' </summary>
        Private objValue(20) As Byte
        ''' <summary>
        ''' Initial access level, kept until objAcc is set.
        ''' </summary>
        Private objAccess As Byte = 15
        ''' <summary>
        ''' Same 21-byte layout as objValue, starting all zero; nothing in this class copies one
        ''' array into the other.
        ''' </summary>
        Private objDefault(20) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                ' Returns the identifier array itself. Every identifier array written in this file
                ' begins with 14 and differs in its second byte.
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Any Byte passes this check, so every qualifier value is stored.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValType() As Byte
            Get
                ' The value type code lives in byte 0, ahead of the text bytes.
                Return objValue(0)
            End Get
            Set(ByVal Value As Byte)
                ' Codes 7 to 127 and 255 are rejected: 5 and 200 are stored, while 10 and 255
                ' throw and leave byte 0 unchanged.
                If (Value >= 0 And Value <= 6) Or _
                       (Value >= 128 And Value <= 254) Then
                    objValue(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValNumber() As String
            Get
                ' Example: after objValNumber = "123" the array holds the type byte, 49, 50, 51
                ' and seventeen zeros; decoding gives 21 characters and Substring(1) returns "123"
                ' followed by seventeen NUL characters, 20 in all.
                Dim l_str As String = utf8.GetString(objValue)
                Return l_str.Substring(1)
            End Get
            Set(ByVal Value As String)
                'l'ID deve essere inserito nell'oggetto dall'esterno
                'viene sovrascritto a partire da dalla socndo posizione con la codifica
                Dim myarray() As Byte = utf8.GetBytes(Value)
                ' With 21 bytes the limit is 20: "ABC" passes, a 21-letter ASCII string throws,
                ' and so does a string of eleven two-byte letters, which encodes to 22 bytes.
                If myarray.Length <= objValue.Length - 1 Then
                    ' i runs from 0 to 19 and writes slot i + 1, so all 20 text slots are
                    ' overwritten on every call that passes the check.
                    For i As Integer = 0 To objValue.Length - 2
                        If i < myarray.Length Then
                            objValue(i + 1) = myarray(i)
                        Else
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
                ' Returns the live value array, type byte included.
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objValue.Length Then
                    ' The new array replaces the old one whole, including byte 0; its contents are
                    ' not range-checked here.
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
                ' As with objQlf, every Byte value is accepted.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property


        Public Property objDefType() As Byte
            Get
                ' The default type code lives in byte 0 of the default array.
                Return objDefault(0)
            End Get
            Set(ByVal Value As Byte)
                ' Same accepted codes as objValType; unlike Ntlf_S_1, 7 to 9 and 255 throw here.
                If (Value >= 0 And Value <= 6) Or _
                       (Value >= 128 And Value <= 254) Then
                    objDefault(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefNumber() As String
            Get
                ' Decodes the default array the same way objValNumber decodes the value array.
                Dim l_str As String = utf8.GetString(objDefault)
                Return l_str.Substring(1)
            End Get
            Set(ByVal Value As String)
                'l'ID deve essere inserito nell'oggetto dall'esterno
                'viene sovrascritto a partire da dalla socndo posizione con la codifica
                Dim myarray() As Byte = utf8.GetBytes(Value)
                ' Same 20-byte limit and zero fill, applied to the default array.
                If myarray.Length <= objDefault.Length - 1 Then
                    For i As Integer = 0 To objDefault.Length - 2
                        If i < myarray.Length Then
                            objDefault(i + 1) = myarray(i)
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
                ' Returns the live default array, not a copy.
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' Only a 21-byte array is accepted, and it is stored by reference.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Function validate() As Boolean
            ' True only when byte 1 of the value array is non-zero, which means a string whose
            ' first encoded byte is non-zero was stored; the type byte never decides the result
            ' because a Byte is never negative.
            If objValue(0) >= 0 And objValue(1) <> 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Text control whose fields and members repeat Ntlf_C_1 one for one; only the identifier
    ''' differs.
    ''' </summary>
    Public Class Ntlf_As_1
        'oggetto controlli Numberic Associated test String tranform in nuberic value 1
        'Access Levels -- All -- Only none SET Access
        'Default value 0 [0,0,0]

        Private objectId() As Byte = {14, 65}
        Private objQualificator As Byte
        ''' <summary>
        ''' Encoder used by the four string properties below.
        ''' </summary>
        Private utf8 As New UTF8Encoding()
        ''' <summary>
        ''' 21 bytes: type code at index 0, up to 20 text bytes at indexes 1 to 20.
        ''' </summary>
        Private objValue(20) As Byte
        Private objAccess As Byte = 15
        ''' <summary>
        ''' Default array with the same 21-byte layout, starting all zero.
        ''' </summary>
        Private objDefault(20) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                ' Identifier {14, 65}, returned by reference.
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Any Byte value is stored as the qualifier.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValType() As Byte
            Get
                Return objValue(0)
            End Get
            Set(ByVal Value As Byte)
                ' Accepts 0 to 6 and 128 to 254; 7 to 127 and 255 throw.
                If (Value >= 0 And Value <= 6) Or _
                       (Value >= 128 And Value <= 254) Then
                    objValue(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValNumber() As String
            Get
                ' Drops the character for the type byte and keeps the NUL padding, as in Ntlf_C_1.
                Dim l_str As String = utf8.GetString(objValue)
                Return l_str.Substring(1)
            End Get
            Set(ByVal Value As String)
                'l'ID deve essere inserito nell'oggetto dall'esterno
                'viene sovrascritto a partire da dalla socndo posizione con la codifica
                Dim myarray() As Byte = utf8.GetBytes(Value)
                ' At most 20 UTF-8 bytes; the rest of the slots are zero-filled and byte 0 is
                ' kept.
                If myarray.Length <= objValue.Length - 1 Then
                    For i As Integer = 0 To objValue.Length - 2
                        If i < myarray.Length Then
                            objValue(i + 1) = myarray(i)
                        Else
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
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Length 21 is required; the array is stored by reference.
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
                ' Any Byte value is stored as the access level.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property


        Public Property objDefType() As Byte
            Get
                Return objDefault(0)
            End Get
            Set(ByVal Value As Byte)
                ' Same code set as objValType.
                If (Value >= 0 And Value <= 6) Or _
                       (Value >= 128 And Value <= 254) Then
                    objDefault(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefNumber() As String
            Get
                ' Reads the default text the way objValNumber reads the value text.
                Dim l_str As String = utf8.GetString(objDefault)
                Return l_str.Substring(1)
            End Get
            Set(ByVal Value As String)
                'l'ID deve essere inserito nell'oggetto dall'esterno
                'viene sovrascritto a partire da dalla socndo posizione con la codifica
                Dim myarray() As Byte = utf8.GetBytes(Value)
                ' Same 20-byte limit and zero fill on the default array.
                If myarray.Length <= objDefault.Length - 1 Then
                    For i As Integer = 0 To objDefault.Length - 2
                        If i < myarray.Length Then
                            objDefault(i + 1) = myarray(i)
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
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' Length 21 is required; the array is stored by reference.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Function validate() As Boolean
            ' Rests on byte 1 alone, as in Ntlf_C_1: False while the text is empty.
            If objValue(0) >= 0 And objValue(1) <> 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Text control whose fields and members again repeat Ntlf_C_1; only the identifier differs.
    ''' </summary>
    Public Class Ntlf_TLC_1
        'oggetto controlli Numberic test Character length Tranformation in numeci 1
        'Access Levels -- All -- Only none SET Access
        'Default value 0 [0,0,0]

        Private objectId() As Byte = {14, 81}
        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding()
        ''' <summary>
        ''' 21 bytes: type code at index 0, up to 20 text bytes after it.
        ''' </summary>
        Private objValue(20) As Byte
        Private objAccess As Byte = 15
        ''' <summary>
        ''' Default array with the same layout, starting all zero.
        ''' </summary>
        Private objDefault(20) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                ' Identifier {14, 81}, returned by reference.
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Any Byte value is stored as the qualifier.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValType() As Byte
            Get
                Return objValue(0)
            End Get
            Set(ByVal Value As Byte)
                ' Accepts 0 to 6 and 128 to 254 only.
                If (Value >= 0 And Value <= 6) Or _
                       (Value >= 128 And Value <= 254) Then
                    objValue(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValNumber() As String
            Get
                ' Drops the character for byte 0 and keeps the trailing NUL characters of the
                ' padding.
                Dim l_str As String = utf8.GetString(objValue)
                Return l_str.Substring(1)
            End Get
            Set(ByVal Value As String)
                'l'ID deve essere inserito nell'oggetto dall'esterno
                'viene sovrascritto a partire da dalla socndo posizione con la codifica
                Dim myarray() As Byte = utf8.GetBytes(Value)
                ' Counts encoded bytes, at most 20, and throws before writing when over.
                If myarray.Length <= objValue.Length - 1 Then
                    For i As Integer = 0 To objValue.Length - 2
                        If i < myarray.Length Then
                            objValue(i + 1) = myarray(i)
                        Else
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
                ' Returns the live value array.
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Length 21 is required; the array is stored by reference.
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
                ' Every Byte value passes.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property


        Public Property objDefType() As Byte
            Get
                Return objDefault(0)
            End Get
            Set(ByVal Value As Byte)
                ' Same code set as objValType.
                If (Value >= 0 And Value <= 6) Or _
                       (Value >= 128 And Value <= 254) Then
                    objDefault(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefNumber() As String
            Get
                ' Decodes the default array, minus its type character.
                Dim l_str As String = utf8.GetString(objDefault)
                Return l_str.Substring(1)
            End Get
            Set(ByVal Value As String)
                'l'ID deve essere inserito nell'oggetto dall'esterno
                'viene sovrascritto a partire da dalla socndo posizione con la codifica
                Dim myarray() As Byte = utf8.GetBytes(Value)
                ' Same 20-byte limit and zero fill on the default array.
                If myarray.Length <= objDefault.Length - 1 Then
                    For i As Integer = 0 To objDefault.Length - 2
                        If i < myarray.Length Then
                            objDefault(i + 1) = myarray(i)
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
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' Length 21 is required; the array is stored by reference.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Function validate() As Boolean
            ' Returns True only once byte 1 of the value array is non-zero.
            If objValue(0) >= 0 And objValue(1) <> 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Schedule control with no text and no access byte: each 20-byte array holds an ON word in
    ''' bytes 0 and 1, an OFF word in bytes 2 and 3, and four windows of start hour, start minute,
    ''' stop hour and stop minute in bytes 4 to 7 (work_1), 8 to 11 (work_2), 12 to 15 (hol_1) and
    ''' 16 to 19 (hol_2).
    ''' </summary>
    Public Class WU
        'oggetto controlli Numberic test Wake Up table semi-4 bytes 0.1
        'Access Levels -- All -- Only none SET Access
        'Default value 0 [0,0,0]

        Private objectId() As Byte = {14, 112}
        Private objQualificator As Byte
        ''' <summary>
        ''' objValue(19) gives 20 bytes, exactly the two words and sixteen window bytes; every index
        ''' from 0 to 19 has its own property below.
        ''' </summary>
        Private objValue(19) As Byte
        ''' <summary>
        ''' Same layout as objValue, starting all zero; the default properties write only this
        ''' array.
        ''' </summary>
        Private objDefault(19) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                ' Identifier {14, 112}, returned by reference.
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Any Byte value is stored as the qualifier.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValON() As Integer
            Get
                Dim l_result As Integer
                ' Rebuilds a little-endian Int32 from the big-endian pair: byte 0 goes in as the
                ' high byte and byte 1 as the low byte, with the top two bytes zero, so the result
                ' is 0 to 65535.
                Dim l_Byte(3) As Byte
                l_Byte(1) = objValue(0)
                l_Byte(0) = objValue(1)
                l_result = BitConverter.ToInt32(l_Byte, 0)
                Return l_result
            End Get
            Set(ByVal Value As Integer)
                ' Accepts 0 to 65535. Example: 300 gives GetBytes {44, 1, 0, 0} on a little-endian
                ' host, so byte 0 becomes 1 and byte 1 becomes 44, and reading back gives 1 * 256
                ' + 44 = 300. 65536 or a negative value throws with both bytes unchanged.
                If Value >= 0 And Value < 2 ^ 16 Then
                    Dim myarray() As Byte = BitConverter.GetBytes(Value)
                    objValue(0) = myarray(1)
                    objValue(1) = myarray(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValOFF() As Integer
            Get
                Dim l_result As Integer
                ' Same big-endian reading as objValON, from bytes 2 (high) and 3 (low).
                Dim l_Byte(3) As Byte
                l_Byte(1) = objValue(2)
                l_Byte(0) = objValue(3)
                l_result = BitConverter.ToInt32(l_Byte, 0)
                Return l_result
            End Get
            Set(ByVal Value As Integer)
                ' Same 0 to 65535 range and byte swap as objValON, written into bytes 2 and 3.
                If Value >= 0 And Value < 2 ^ 16 Then
                    Dim myarray() As Byte = BitConverter.GetBytes(Value)
                    objValue(2) = myarray(1)
                    objValue(3) = myarray(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStartH_work_1() As Byte
            Get
                ' Start hour of the first work window, byte 4.
                Return objValue(4)
            End Get
            Set(ByVal value As Byte)
                ' Hours 0 to 23 pass, and so does 255; 24 to 254 throw.
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objValue(4) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStartM_work_1() As Byte
            Get
                Return objValue(5)
            End Get
            Set(ByVal value As Byte)
                ' Minutes 0 to 59 pass, and so does 255; 60 to 254 throw.
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objValue(5) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStopH_work_1() As Byte
            Get
                Return objValue(6)
            End Get
            Set(ByVal value As Byte)
                ' Stop hour, byte 6, with the same hour range as the start hour.
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objValue(6) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStopM_work_1() As Byte
            Get
                Return objValue(7)
            End Get
            Set(ByVal value As Byte)
                ' Stop minute, byte 7, with the same minute range.
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objValue(7) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStartH_work_2() As Byte
            Get
                ' The second work window takes bytes 8 to 11 and repeats the ranges of the first.
                Return objValue(8)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objValue(8) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStartM_work_2() As Byte
            Get
                Return objValue(9)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objValue(9) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStopH_work_2() As Byte
            Get
                Return objValue(10)
            End Get
            Set(ByVal value As Byte)
                ' Same hour check, written into byte 10.
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objValue(10) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStopM_work_2() As Byte
            Get
                Return objValue(11)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objValue(11) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objValStartH_hol_1() As Byte
            Get
                ' The first hol window takes bytes 12 to 15 and uses the same hour and minute
                ' ranges as the work windows.
                Return objValue(12)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objValue(12) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStartM_hol_1() As Byte
            Get
                Return objValue(13)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objValue(13) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStopH_hol_1() As Byte
            Get
                Return objValue(14)
            End Get
            Set(ByVal value As Byte)
                ' Same hour check, written into byte 14.
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objValue(14) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStopM_hol_1() As Byte
            Get
                Return objValue(15)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objValue(15) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStartH_hol_2() As Byte
            Get
                ' The second hol window takes bytes 16 to 19, the last four bytes of the array.
                Return objValue(16)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objValue(16) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStartM_hol_2() As Byte
            Get
                Return objValue(17)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objValue(17) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objValStopH_hol_2() As Byte
            Get
                Return objValue(18)
            End Get
            Set(ByVal value As Byte)
                ' Same hour check as the other stop hours, for byte 18.
                If (value >= 0 And value <= 23) Or value = 255 Then
                    objValue(18) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValStopM_hol_2() As Byte
            Get
                Return objValue(19)
            End Get
            Set(ByVal value As Byte)
                ' Byte 19, the last index, with the usual minute range.
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objValue(19) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                ' Returns the live value array, not a copy.
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Only a 20-byte array is accepted and stored by reference; its window bytes are
                ' not range-checked here.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objDefON() As Integer
            Get
                Dim l_result As Integer
                ' Same big-endian reading as objValON, applied to bytes 0 and 1 of the default
                ' array.
                Dim l_Byte(3) As Byte
                l_Byte(1) = objDefault(0)
                l_Byte(0) = objDefault(1)
                l_result = BitConverter.ToInt32(l_Byte, 0)
                Return l_result
            End Get
            Set(ByVal Value As Integer)
                ' Same 0 to 65535 range and byte swap as objValON.
                If Value >= 0 And Value < 2 ^ 16 Then
                    Dim myarray() As Byte = BitConverter.GetBytes(Value)
                    objDefault(0) = myarray(1)
                    objDefault(1) = myarray(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefOFF() As Integer
            Get
                Dim l_result As Integer
                ' Default OFF word from default bytes 2 (high) and 3 (low).
                Dim l_Byte(3) As Byte
                l_Byte(1) = objDefault(2)
                l_Byte(0) = objDefault(3)
                l_result = BitConverter.ToInt32(l_Byte, 0)
                Return l_result
            End Get
            Set(ByVal Value As Integer)
                ' Same 0 to 65535 range; the high byte goes to default byte 2.
                If Value >= 0 And Value < 2 ^ 16 Then
                    Dim myarray() As Byte = BitConverter.GetBytes(Value)
                    objDefault(2) = myarray(1)
                    objDefault(3) = myarray(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStartH_work_1() As Byte
            Get
                ' The default windows mirror the value windows: bytes 4 to 7 here for work_1.
                Return objDefault(4)
            End Get
            Set(ByVal value As Byte)
                ' Hours 0 to 23 or 255.
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objDefault(4) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStartM_work_1() As Byte
            Get
                Return objDefault(5)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objDefault(5) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStopH_work_1() As Byte
            Get
                Return objDefault(6)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objDefault(6) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStopM_work_1() As Byte
            Get
                Return objDefault(7)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objDefault(7) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStartH_work_2() As Byte
            Get
                ' Default work_2 window, bytes 8 to 11.
                Return objDefault(8)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objDefault(8) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStartM_work_2() As Byte
            Get
                Return objDefault(9)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objDefault(9) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStopH_work_2() As Byte
            Get
                Return objDefault(10)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objDefault(10) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStopM_work_2() As Byte
            Get
                Return objDefault(11)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objDefault(11) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objDefStartH_hol_1() As Byte
            Get
                ' Default hol_1 window, bytes 12 to 15.
                Return objDefault(12)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objDefault(12) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStartM_hol_1() As Byte
            Get
                Return objDefault(13)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objDefault(13) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStopH_hol_1() As Byte
            Get
                Return objDefault(14)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objDefault(14) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStopM_hol_1() As Byte
            Get
                Return objDefault(15)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objDefault(15) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStartH_hol_2() As Byte
            Get
                ' Default hol_2 window, bytes 16 to 19.
                Return objDefault(16)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 23) Or _
                        value = 255 Then
                    objDefault(16) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStartM_hol_2() As Byte
            Get
                Return objDefault(17)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objDefault(17) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objDefStopH_hol_2() As Byte
            Get
                Return objDefault(18)
            End Get
            Set(ByVal value As Byte)
                ' Same hour check, for default byte 18.
                If (value >= 0 And value <= 23) Or value = 255 Then
                    objDefault(18) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefStopM_hol_2() As Byte
            Get
                Return objDefault(19)
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value <= 59) Or _
                        value = 255 Then
                    objDefault(19) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                ' Returns the live default array.
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' A 20-byte array is required and is stored by reference.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Function validate() As Boolean
            ' Each sum reads a word big-endian as objValON and objValOFF do, giving 0 to 65535, so
            ' both comparisons hold for any stored bytes and the function returns True; the window
            ' bytes are not examined.
            If objValue(0) * 256 + objValue(1) >= 0 And _
                objValue(2) * 256 + objValue(3) >= 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class


    Partial Public Class TOses_0
        'oggetto controlli Numberic TimeOut Session level 0 
        'Access Levels -- All -- Only none SET Access
        'Default value 300 [0,1,44]

        Private objectId() As Byte = {14, 145}
        Private objQualificator As Byte
        ''' <summary>
        ''' objValue(2) gives three bytes holding one 24-bit big-endian number; it starts at zero
        ''' and the default array is not copied into it.
        ''' </summary>
        Private objValue(2) As Byte
        Private objAccess As Byte = 8
        ''' <summary>
        ''' Read big-endian, 0 * 65536 + 1 * 256 + 44 = 300.
        ''' </summary>
        Private objDefault() As Byte = {0, 1, 44}

        Public ReadOnly Property objId() As Byte()
            Get
                ' Identifier {14, 145}, returned by reference.
                Return objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Unlike the qualifier setters of the other classes here, only 0 to 6 are
                ' accepted; 7 and above throw.
                If Value >= 0 And Value < 7 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As Integer
            Get
                Dim l_result As Integer
                Dim l_Byte(3) As Byte
                ' Puts byte 0 at position 2 and byte 2 at position 0 of a little-endian Int32 with
                ' position 3 zero, so the result is 0 to 16777215.
                l_Byte(2) = objValue(0)
                l_Byte(1) = objValue(1)
                l_Byte(0) = objValue(2)
                l_result = BitConverter.ToInt32(l_Byte, 0)
                Return l_result
            End Get
            Set(ByVal Value As Integer)
                ' Accepts 0 to 16777215, below 2 ^ 24. Example: 300 gives GetBytes {44, 1, 0, 0},
                ' so bytes 0, 1 and 2 become 0, 1 and 44, the same bytes as the default. 16777216
                ' or a negative value throws with all three bytes unchanged.
                If Value >= 0 And Value < 2 ^ 24 Then
                    Dim myarray() As Byte = BitConverter.GetBytes(Value)
                    objValue(0) = myarray(2)
                    objValue(1) = myarray(1)
                    objValue(2) = myarray(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

    End Class
End Class
