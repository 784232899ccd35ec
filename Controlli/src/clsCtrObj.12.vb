' Holds nested classes that each keep one fixed-size field: two identifier bytes, a qualifier
' byte, an access byte, a value buffer and a default buffer. Callers can read or write the value
' and the default as text, which goes through a UTF-8 encoder and is zero-padded into the existing
' buffer. They can also read or write them as raw arrays, which must match the buffer length
' exactly and are then shared by reference. In the classes from PSSW2_2 to PSSW3_0, only the
' identifier bytes, the starting access byte and the starting default bytes differ. The PSSW2_1
' section here has the value, access, default and validate members, and the PSSW3_1 section has
' the identifier and qualifier. No call order is needed, because each declared field has a value
' at construction.
Imports System.Text
Partial Public Class clsCtrObj
#Region "Class variables.."


#Region "Command class"

    Partial Public Class PSSW2_1

        ' VALUE
        Public Property objVal() As String
            Get
                ' Decodes every byte of objValue, including the zero padding, so text stored as
                ' "AB" reads back as "AB" followed by one U+0000 character per padded byte. A
                ' direct string comparison with the text that was written fails unless those
                ' characters are trimmed.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' The text is encoded before the length test, so the limit counts bytes, not
                ' characters: an ASCII character takes one byte, while many other characters take
                ' two to four.
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' Text whose encoding fits is copied into the existing array rather than replacing
                ' it. The buffer keeps its length, and any reference obtained earlier from
                ' objValBytes sees the new content.
                If bytes.Length <= objValue.Length Then
                    ' The loop runs over the whole buffer, not just the new bytes, so anything
                    ' left from a longer previous value is cleared.
                    For i As Integer = 0 To objValue.Length - 1
                        If i < bytes.Length Then
                            objValue(i) = bytes(i)
                        Else
                            ' Zero-fills the tail. With a six-byte buffer, writing "ABC" sets
                            ' indexes 0 to 2 and zeroes 3 to 5, and writing an empty string zeroes
                            ' all six.
                            objValue(i) = &H0
                        End If
                    Next
                Else
                    ' Oversized text leaves the buffer exactly as it was, because the length check
                    ' comes before any byte is written.
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw access to the same buffer that objVal encodes into. Unlike objVal, it hands out and
        ''' takes array references, not copies.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                ' Returns the field itself, so writing into the returned array changes this
                ' object's value directly, with no length or encoding check.
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Only an array of exactly the current length is accepted, which keeps the buffer
                ' size fixed for later objVal writes; shorter arrays are not padded here. A
                ' Nothing argument fails at Value.Length before the comparison is made.
                If Value.Length = objValue.Length Then
                    ' Stores the caller's array by reference, so the caller and this object share
                    ' it from now on. A later objVal write then overwrites the caller's array in
                    ' place.
                    objValue = Value
                Else
                    ' A wrong length is rejected with the same message constant as oversized text,
                    ' so the two cases cannot be told apart by message.
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' ACCESS
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                ' A Byte can only hold 0 to 255, so every value passes this test and is stored.
                If Value >= &H0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ' DEFAULT
        Public Property objDef() As String
            Get
                ' Decodes the default buffer the same way objVal decodes the value, padding
                ' included. A default written as shorter text reads back with trailing U+0000
                ' characters.
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' Applies the same fit-or-throw rule as the value setter, but to objDefault, so
                ' the value and the default are sized and padded independently.
                If bytes.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < bytes.Length Then
                            objDefault(i) = bytes(i)
                        Else
                            ' The zero padding also overwrites any earlier default bytes beyond
                            ' the end of the new text.
                            objDefault(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                ' As with objValBytes, this returns the live default array, so edits made through
                ' it bypass the checks in objDef.
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' Requires an exact length match so that objDef can keep writing in place. A
                ' mismatch throws and leaves the old default in place.
                If Value.Length = objDefault.Length Then
                    ' After this assignment the default is shared with the caller's array.
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' VALIDATE
        Public Function validate() As Boolean
            ' Only the existence of objValue is checked. Its content, its padding and the default
            ' buffer are not inspected, so an all-zero value still validates.
            If objValue Is Nothing Then
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Wraps the field with identifier bytes &amp;HD, &amp;H23. Before any setter runs, the value
    ''' holds six zero bytes, the access byte is &amp;H40 and the default holds six &amp;H30 bytes.
    ''' </summary>
    Public Class PSSW2_2
        ''' <summary>
        ''' There is no setter, but objId returns this array itself, so a caller that writes into
        ''' the returned array changes this instance's identifier.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H23}
        ''' <summary>
        ''' Starts at 0, the Byte default, until objQlf assigns it.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Each instance has its own encoder, used by both the text getters and the text setters of
        ''' this class.
        ''' </summary>
        Private utf8 As UTF8Encoding = New UTF8Encoding
        ''' <summary>
        ''' New Byte(5) declares an upper bound of 5, which gives six elements, so text written
        ''' through objVal is limited to six UTF-8 bytes.
        ''' </summary>
        Private objValue() As Byte = New Byte(5) {}
        Private objAccess As Byte = &H40
        ''' <summary>
        ''' Six bytes, the same length as objValue, so objDefBytes accepts only six-element arrays.
        ''' </summary>
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ' ID (ONLY GET)
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ' QUALIFICATOR
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' The range check lets every Byte through, so any qualifier value is stored as
                ' given.
                If Value >= &H0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        ' VALUE
        Public Property objVal() As String
            Get
                ' Right after construction this decodes six zero bytes, giving six U+0000
                ' characters rather than an empty string.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' For example, "12345" encodes to 5 bytes, passes the 6-byte limit and leaves
                ' index 5 zero, while "1234567" encodes to 7 bytes and throws.
                Dim bytes() As Byte = utf8.GetBytes(Value)
                If bytes.Length <= objValue.Length Then
                    For i As Integer = 0 To objValue.Length - 1
                        If i < bytes.Length Then
                            ' Index i in the buffer receives byte i of the encoded text, with no
                            ' offset or length prefix.
                            objValue(i) = bytes(i)
                        Else
                            objValue(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' The array must have six elements; a five- or seven-element array throws and the
                ' old buffer stays.
                If Value.Length = objValue.Length Then
                    ' From here on objValue is the caller's array. Editing that array afterwards
                    ' changes what objVal returns.
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' ACCESS
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                ' Every Byte passes, so the access value can be set to anything from 0 to 255,
                ' including back to its starting &H40.
                If Value >= &H0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ' DEFAULT
        Public Property objDef() As String
            Get
                ' With the initial default this decodes the six starting bytes one character each,
                ' because bytes below &H80 are single-byte characters in UTF-8.
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' A default longer than six encoded bytes is refused before any copying, so the
                ' six initial bytes survive a failed write.
                If bytes.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < bytes.Length Then
                            objDefault(i) = bytes(i)
                        Else
                            ' Writing "9" as the default leaves that byte at index 0 and zeros in
                            ' indexes 1 to 5. None of the six initial bytes remain.
                            objDefault(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' Keeps the default at six bytes, matching the value buffer.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' VALIDATE
        Public Function validate() As Boolean
            ' With the members here, objValue starts as a six-byte array and can only be replaced
            ' by another six-byte array, so this returns True for any instance built by this
            ' class.
            If objValue Is Nothing Then
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Same layout and rules as PSSW2_2, with the second identifier byte &amp;H24, starting access
    ''' &amp;H40 and six &amp;H30 default bytes.
    ''' </summary>
    Public Class PSSW2_3
        ''' <summary>
        ''' Initialised per instance, so two PSSW2_3 objects hold separate identifier arrays even
        ''' though the bytes are equal.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H24}
        Private objQualificator As Byte
        Private utf8 As UTF8Encoding = New UTF8Encoding
        ''' <summary>
        ''' Six elements, indexes 0 to 5.
        ''' </summary>
        Private objValue() As Byte = New Byte(5) {}
        Private objAccess As Byte = &H40
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ' ID (ONLY GET)
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ' QUALIFICATOR
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        ' VALUE
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' Multi-byte example: a character that UTF-8 encodes in three bytes fits twice (6
                ' bytes). Three such characters make 9 bytes and are refused, even though the
                ' string is only three characters long.
                Dim bytes() As Byte = utf8.GetBytes(Value)
                If bytes.Length <= objValue.Length Then
                    For i As Integer = 0 To objValue.Length - 1
                        If i < bytes.Length Then
                            objValue(i) = bytes(i)
                        Else
                            ' If the text fills all six bytes, this branch is not taken at all and
                            ' no padding remains.
                            objValue(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Replacing the buffer with a caller array keeps the length at six, so later
                ' objVal writes still cover indexes 0 to 5.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' ACCESS
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ' DEFAULT
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                ' The default setter uses the same byte-based limit, so a six-character default of
                ' plain ASCII fits but one of non-ASCII characters usually does not.
                Dim bytes() As Byte = utf8.GetBytes(Value)
                If bytes.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < bytes.Length Then
                            objDefault(i) = bytes(i)
                        Else
                            objDefault(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' VALIDATE
        Public Function validate() As Boolean
            ' Returns False only when objValue is Nothing; a value that was never written still
            ' returns True.
            If objValue Is Nothing Then
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Identifier bytes &amp;HD, &amp;H25. The other starting values and all the setter rules match
    ''' PSSW2_2.
    ''' </summary>
    Public Class PSSW2_4
        Private objectId() As Byte = {&HD, &H25}
        Private objQualificator As Byte
        Private utf8 As UTF8Encoding = New UTF8Encoding
        ''' <summary>
        ''' Each instance gets its own buffer. objVal writes on one PSSW2_4 object do not reach
        ''' another unless both were given the same array through objValBytes.
        ''' </summary>
        Private objValue() As Byte = New Byte(5) {}
        Private objAccess As Byte = &H40
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ' ID (ONLY GET)
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ' QUALIFICATOR
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        ' VALUE
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' Writing exactly six ASCII characters fills every index and leaves no zero tail,
                ' so objVal then reads back the same six characters.
                If bytes.Length <= objValue.Length Then
                    For i As Integer = 0 To objValue.Length - 1
                        If i < bytes.Length Then
                            objValue(i) = bytes(i)
                        Else
                            objValue(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' The comparison uses the current buffer's length, which stays six because only
                ' six-element arrays are ever accepted.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' ACCESS
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ' DEFAULT
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                ' After objDef is set to "7", objDefault holds that single byte followed by five
                ' zeros.
                Dim bytes() As Byte = utf8.GetBytes(Value)
                If bytes.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < bytes.Length Then
                            objDefault(i) = bytes(i)
                        Else
                            objDefault(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' A default array of the wrong size throws the value-not-allowed message, the same
                ' one used for the value buffer.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' VALIDATE
        Public Function validate() As Boolean
            If objValue Is Nothing Then
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Identifier bytes &amp;HD, &amp;H26, with access &amp;H40 and six &amp;H30 default bytes at
    ''' construction.
    ''' </summary>
    Public Class PSSW2_5
        Private objectId() As Byte = {&HD, &H26}
        ''' <summary>
        ''' No range restriction applies beyond the Byte type itself.
        ''' </summary>
        Private objQualificator As Byte
        Private utf8 As UTF8Encoding = New UTF8Encoding
        Private objValue() As Byte = New Byte(5) {}
        Private objAccess As Byte = &H40
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ' ID (ONLY GET)
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ' QUALIFICATOR
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        ' VALUE
        Public Property objVal() As String
            Get
                ' A value set through objValBytes is decoded as it is. Bytes that are not valid
                ' UTF-8 come back as replacement characters instead of raising an error, because
                ' the encoder is created without error detection.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' Because the check is on encoded length, a string of four ASCII characters and
                ' one two-byte character (6 bytes) fits, but one more ASCII character does not.
                If bytes.Length <= objValue.Length Then
                    For i As Integer = 0 To objValue.Length - 1
                        If i < bytes.Length Then
                            objValue(i) = bytes(i)
                        Else
                            objValue(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Accepts any six bytes, including sequences objVal could not produce, such as
                ' bytes that are not valid UTF-8.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' ACCESS
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ' DEFAULT
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' Fails before the loop starts when the encoded default is over six bytes, so a
                ' partial write cannot happen.
                If bytes.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < bytes.Length Then
                            objDefault(i) = bytes(i)
                        Else
                            objDefault(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' VALIDATE
        Public Function validate() As Boolean
            If objValue Is Nothing Then
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Identifier bytes &amp;HD, &amp;H27. Every other member behaves as in PSSW2_2.
    ''' </summary>
    Public Class PSSW2_6
        Private objectId() As Byte = {&HD, &H27}
        Private objQualificator As Byte
        Private utf8 As UTF8Encoding = New UTF8Encoding
        Private objValue() As Byte = New Byte(5) {}
        Private objAccess As Byte = &H40
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ' ID (ONLY GET)
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ' QUALIFICATOR
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Stores whatever Byte it is given, since the test cannot exclude any Byte.
                If Value >= &H0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        ' VALUE
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' An empty string encodes to zero bytes and passes the check, so the loop zeroes
                ' the whole buffer.
                Dim bytes() As Byte = utf8.GetBytes(Value)
                If bytes.Length <= objValue.Length Then
                    For i As Integer = 0 To objValue.Length - 1
                        If i < bytes.Length Then
                            objValue(i) = bytes(i)
                        Else
                            objValue(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Passing back the array returned by objValBytes is accepted, since it is the same
                ' array and has the same length.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' ACCESS
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ' DEFAULT
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' The default has its own six-byte limit, independent of whatever the value buffer
                ' holds.
                If bytes.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < bytes.Length Then
                            objDefault(i) = bytes(i)
                        Else
                            objDefault(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' VALIDATE
        Public Function validate() As Boolean
            ' Changing objVal or objDef has no effect on the result.
            If objValue Is Nothing Then
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Identifier bytes &amp;HD, &amp;H28, starting access &amp;H40 and six &amp;H30 default bytes.
    ''' </summary>
    Public Class PSSW2_7
        Private objectId() As Byte = {&HD, &H28}
        Private objQualificator As Byte
        Private utf8 As UTF8Encoding = New UTF8Encoding
        Private objValue() As Byte = New Byte(5) {}
        Private objAccess As Byte = &H40
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ' ID (ONLY GET)
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ' QUALIFICATOR
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        ' VALUE
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' A read right after a successful write can differ from the written text, because
                ' the getter decodes all six bytes, including the zero tail.
                Dim bytes() As Byte = utf8.GetBytes(Value)
                If bytes.Length <= objValue.Length Then
                    For i As Integer = 0 To objValue.Length - 1
                        If i < bytes.Length Then
                            objValue(i) = bytes(i)
                        Else
                            objValue(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' The setter checks length only, not content, so an all-zero six-byte array is
                ' accepted.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' ACCESS
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ' DEFAULT
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' A default too long by even one encoded byte is rejected, for example seven ASCII
                ' characters.
                If bytes.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < bytes.Length Then
                            objDefault(i) = bytes(i)
                        Else
                            objDefault(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' The new default array is stored as given, not copied.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' VALIDATE
        Public Function validate() As Boolean
            If objValue Is Nothing Then
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Identifier bytes &amp;HD, &amp;H29; otherwise identical in fields and rules to PSSW2_2.
    ''' </summary>
    Public Class PSSW2_8
        Private objectId() As Byte = {&HD, &H29}
        Private objQualificator As Byte
        Private utf8 As UTF8Encoding = New UTF8Encoding
        Private objValue() As Byte = New Byte(5) {}
        Private objAccess As Byte = &H40
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ' ID (ONLY GET)
        Public ReadOnly Property objId() As Byte()
            Get
                ' The returned array is shared, so reading it repeatedly gives the same instance
                ' each time.
                Return objectId
            End Get
        End Property

        ' QUALIFICATOR
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        ' VALUE
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' Encoding happens on every write, so a failed write costs the encoding but
                ' changes nothing stored.
                Dim bytes() As Byte = utf8.GetBytes(Value)
                If bytes.Length <= objValue.Length Then
                    For i As Integer = 0 To objValue.Length - 1
                        If i < bytes.Length Then
                            objValue(i) = bytes(i)
                        Else
                            objValue(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' A seven-element array throws here even if its last byte is zero.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' ACCESS
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ' DEFAULT
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' For example, "0" fits, so index 0 gets its byte and indexes 1 to 5 become zero.
                If bytes.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < bytes.Length Then
                            objDefault(i) = bytes(i)
                        Else
                            objDefault(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' VALIDATE
        Public Function validate() As Boolean
            If objValue Is Nothing Then
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Identifier bytes &amp;HD, &amp;H2A, with the same starting access and default as PSSW2_2.
    ''' </summary>
    Public Class PSSW2_9
        Private objectId() As Byte = {&HD, &H2A}
        Private objQualificator As Byte
        Private utf8 As UTF8Encoding = New UTF8Encoding
        Private objValue() As Byte = New Byte(5) {}
        Private objAccess As Byte = &H40
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ' ID (ONLY GET)
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ' QUALIFICATOR
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        ' VALUE
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' Non-ASCII text is measured after encoding: two characters of four bytes each
                ' make 8 bytes and throw.
                Dim bytes() As Byte = utf8.GetBytes(Value)
                If bytes.Length <= objValue.Length Then
                    For i As Integer = 0 To objValue.Length - 1
                        If i < bytes.Length Then
                            objValue(i) = bytes(i)
                        Else
                            objValue(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Any replacement buffer must have six elements to keep objVal's in-place copy
                ' within bounds.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' ACCESS
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ' DEFAULT
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' An oversized default leaves the six current default bytes unchanged.
                If bytes.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < bytes.Length Then
                            objDefault(i) = bytes(i)
                        Else
                            objDefault(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' VALIDATE
        Public Function validate() As Boolean
            ' Replacing the buffer through objValBytes cannot make this return False, since that
            ' setter accepts only six-element arrays.
            If objValue Is Nothing Then
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Identifier bytes &amp;HD, &amp;H31. Unlike the PSSW2 classes here, it starts with access
    ''' &amp;H20 and a default whose last byte differs from the other five.
    ''' </summary>
    Public Class PSSW3_0
        Private objectId() As Byte = {&HD, &H31}
        Private objQualificator As Byte
        Private utf8 As UTF8Encoding = New UTF8Encoding
        Private objValue() As Byte = New Byte(5) {}
        ''' <summary>
        ''' Starts at &amp;H20 instead of the &amp;H40 used by the PSSW2 classes; the setter still
        ''' accepts any Byte.
        ''' </summary>
        Private objAccess As Byte = &H20
        ''' <summary>
        ''' Six bytes, like the other defaults, but the final byte is &amp;H31 rather than &amp;H30.
        ''' </summary>
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H31}

        ' ID (ONLY GET)
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ' QUALIFICATOR
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        ' VALUE
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                ' Same six-byte limit as the PSSW2 classes, since objValue is also New Byte(5).
                If bytes.Length <= objValue.Length Then
                    For i As Integer = 0 To objValue.Length - 1
                        If i < bytes.Length Then
                            objValue(i) = bytes(i)
                        Else
                            objValue(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' ACCESS
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= &H0 And Value < &H100 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        ' DEFAULT
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim bytes() As Byte = utf8.GetBytes(Value)
                If bytes.Length <= objDefault.Length Then
                    For i As Integer = 0 To objDefault.Length - 1
                        If i < bytes.Length Then
                            objDefault(i) = bytes(i)
                        Else
                            ' Writing a shorter default zeroes the tail, including the distinct
                            ' final byte of the starting default.
                            objDefault(i) = &H0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' The replacement default must be six bytes long to match the starting array.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ' VALIDATE
        Public Function validate() As Boolean
            ' Returns True for any instance built by this class, for the same reason as in the
            ' other classes: objValue always holds an array.
            If objValue Is Nothing Then
                Return False
            End If
            Return True
        End Function
    End Class

    Partial Public Class PSSW3_1
        ''' <summary>
        ''' Identifier bytes &amp;HD, &amp;H32, one above PSSW3_0's second byte.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H32}
        ''' <summary>
        ''' Starts at 0 until objQlf sets it.
        ''' </summary>
        Private objQualificator As Byte
        Private utf8 As UTF8Encoding = New UTF8Encoding
        ''' <summary>
        ''' Six elements, all zero at construction.
        ''' </summary>
        Private objValue() As Byte = New Byte(5) {}
        ''' <summary>
        ''' Starts at &amp;H20, the same as PSSW3_0.
        ''' </summary>
        Private objAccess As Byte = &H20
        ''' <summary>
        ''' Six &amp;H30 bytes, unlike PSSW3_0, whose last default byte is &amp;H31.
        ''' </summary>
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ' ID (ONLY GET)
        Public ReadOnly Property objId() As Byte()
            Get
                ' Returns the live identifier array, not a copy.
                Return objectId
            End Get
        End Property

        ' QUALIFICATOR
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Every Byte satisfies this test, so the qualifier takes whatever value is
                ' assigned.
                If Value >= &H0 And Value < &H100 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property
    End Class

#End Region

#End Region ' Class variables..

End Class
