' Defines, inside clsCtrObj, nested classes for small fixed-size data objects. PSSW1_2 through
' PSSW2_0 each hold a two-byte identifier, a qualifier byte, an access byte, and six-byte value
' and default buffers. The buffers can be read and written as UTF-8 strings, which are checked
' against the buffer length and zero-padded in place. They can also be handled as raw byte arrays,
' which must match that length exactly and replace the buffer reference. The classes keep only
' instance fields and share no state. They differ in the second identifier byte, the starting
' access byte and, in PSSW2_0, the last default byte.
Partial Public Class clsCtrObj


    Partial Public Class PSSW1_1

        'valore dell'informazione
        ''' <summary>
        ''' Same rules as the other classes: UTF-8, limited to objValue's length, zero padded, and
        ''' written into the existing array.
        ''' </summary>
        Public Property objVal() As String
            Get
                ' GetString decodes every byte of objValue, so padding zeros come back as U+0000
                ' characters at the end of the string rather than being trimmed. With the default
                ' UTF8Encoding, byte runs that are not valid UTF-8, which objValBytes can store,
                ' decode to U+FFFD instead of throwing.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' The limit is checked in encoded bytes, not in characters: a character such as é
                ' encodes to two bytes and so takes two slots of the buffer.
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' On overflow the exception is raised before anything is written, so the previous
                ' contents stay as they were.
                If (ValueBytes.Length <= objValue.Length) Then
                    ' The loop covers the whole buffer, not only the new bytes, so anything a
                    ' longer earlier value left behind is cleared to zero.
                    For cont As Int32 = 0 To (objValue.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objValue(cont) = ValueBytes(cont)
                        Else
                            objValue(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        ''' <summary>
        ''' The getter hands out the stored array itself. Changing its elements changes the value,
        ''' and a reference kept by a caller also sees later writes made through objVal.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' A shorter array is refused rather than padded; only the exact current length
                ' passes. A Nothing argument fails on Value.Length with a NullReferenceException
                ' before the comparison.
                If (Value.Length = objValue.Length) Then
                    ' From here on the caller's array is the buffer. The caller can still alter
                    ' the value through its own reference, and objVal writes into that array.
                    objValue = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        'Accessori eveno
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                ' A Byte can only hold 0 to 255, so this test holds for every value and the
                ' assignment always happens.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property
        'Default
        ''' <summary>
        ''' Same limits and padding as objVal, measured against objDefault's length.
        ''' </summary>
        Public Property objDef() As String
            Get
                ' Decodes the default bytes the same way objVal decodes the value, trailing zeros
                ' included.
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                ' An empty string encodes to zero bytes, so assigning it clears every byte of
                ' objDefault to zero.
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                If (ValueBytes.Length <= objDefault.Length) Then
                    For cont As Int32 = 0 To (objDefault.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objDefault(cont) = ValueBytes(cont)
                        Else
                            objDefault(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same exact-length rule and reference sharing as objValBytes, applied to objDefault.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If (Value.Length = objDefault.Length) Then
                    ' Assigning the array returned by objValBytes here would make the value and
                    ' the default share one buffer, so a write through either property would
                    ' change both.
                    objDefault = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        'Validazione
        Public Function validate() As Boolean
            ' Checks only that the buffer reference exists; its contents, even all zeros, are not
            ' inspected.
            If Not (objValue Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Holds the object identified by the byte pair &amp;HD, &amp;H13, with its access byte
    ''' starting at &amp;H80. The identifiers of PSSW1_2 through PSSW1_9 differ only in the second
    ''' byte, which rises by one from class to class.
    ''' </summary>
    Public Class PSSW1_2

        ''' <summary>
        ''' objId returns this array directly. ReadOnly only stops the reference from being
        ''' replaced; a caller can still edit the two bytes.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H13}
        ''' <summary>
        ''' Has no initializer, so it is zero until objQlf is set.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' One encoder per instance, used by both string properties for encoding and decoding.
        ''' </summary>
        Private utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' An upper bound of 5 gives six bytes, indices 0 to 5, all zero at construction. objVal
        ''' and objValBytes both measure against this length.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = &H80
        ''' <summary>
        ''' Six bytes, the same length as objValue, so objDef also accepts at most six encoded
        ''' bytes.
        ''' </summary>
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ''' <summary>
        ''' Field initializers run right after the MyBase.New call, so every instance gets its own
        ''' fresh arrays and never shares buffers with another instance.
        ''' </summary>
        Public Sub New()
            MyBase.New()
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
            Set(ByVal Value As Byte)
                ' Every Byte lies within 0 to 255, so any value given here is stored.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                ' Example: after objVal = "123", this returns "123" followed by three U+0000
                ' characters, six characters in all.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Worked case: "1234567" encodes to seven bytes, more than six, and is refused.
                ' "123456" fits exactly and leaves no padding.
                If (ValueBytes.Length <= objValue.Length) Then
                    ' For "123", positions 0 to 2 receive the encoded bytes and positions 3 to 5
                    ' are set to zero, whatever they held before.
                    For cont As Int32 = 0 To (objValue.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objValue(cont) = ValueBytes(cont)
                        Else
                            objValue(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' The array must have exactly six elements. Its bytes are taken as they are, with
                ' no UTF-8 check, so objVal may later decode them to U+FFFD.
                If (Value.Length = objValue.Length) Then
                    ' Stores the reference, not a copy; the caller and this object now share the
                    ' array.
                    objValue = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                ' Any byte is accepted, so the starting &H80 can be replaced by any value, zero
                ' included.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                ' Before any write, this decodes the six initial default bytes.
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Same six-byte limit and in-place zero padding as objVal, measured against
                ' objDefault.
                If (ValueBytes.Length <= objDefault.Length) Then
                    For cont As Int32 = 0 To (objDefault.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objDefault(cont) = ValueBytes(cont)
                        Else
                            objDefault(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' Replacing objDefault also changes which array later objDef writes fill in place.
                If (Value.Length = objDefault.Length) Then
                    objDefault = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Function validate() As Boolean
            ' objValue starts as a six-byte array, and objValBytes cannot set it to Nothing
            ' because Value.Length throws first. For this class the result is therefore True.
            If Not (objValue Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Same layout and rules as PSSW1_2 with the identifier &amp;HD, &amp;H14, but its access byte
    ''' starts at &amp;H0 instead of &amp;H80.
    ''' </summary>
    Public Class PSSW1_3

        Private objectId() As Byte = {&HD, &H14}
        Private objQualificator As Byte
        Private utf8 As New System.Text.UTF8Encoding
        Private objValue(5) As Byte
        ''' <summary>
        ''' This is the one class here whose access byte starts at zero. objAcc can later set it to
        ''' any byte.
        ''' </summary>
        Private objAccess As Byte = &H0
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        Public Sub New()
            MyBase.New()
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
            Set(ByVal Value As Byte)
                ' The comparison cannot fail for a Byte argument, so every assignment is stored.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property
        Public Property objVal() As String
            Get
                ' Decoding does not stop at the first zero byte. The padding stays in the returned
                ' string, so a comparison with the unpadded text does not match.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' Encoding happens before the size check, so the check sees the real byte count:
                ' "ééé" encodes to six bytes and fits, while "éééé" encodes to eight and is
                ' refused.
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                If (ValueBytes.Length <= objValue.Length) Then
                    ' Overwriting element by element keeps the same array object, so a reference
                    ' obtained earlier from objValBytes sees the new value.
                    For cont As Int32 = 0 To (objValue.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objValue(cont) = ValueBytes(cont)
                        Else
                            objValue(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Only six-element arrays pass. A seven-byte array is refused and the old buffer
                ' stays in place.
                If (Value.Length = objValue.Length) Then
                    objValue = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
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
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Measured against objDefault's length, which is six unless objDefBytes has
                ' replaced the array.
                If (ValueBytes.Length <= objDefault.Length) Then
                    For cont As Int32 = 0 To (objDefault.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objDefault(cont) = ValueBytes(cont)
                        Else
                            objDefault(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If (Value.Length = objDefault.Length) Then
                    ' The caller's array is kept by reference, so later objDef writes also appear
                    ' in the caller's copy.
                    objDefault = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Function validate() As Boolean
            ' Looks only at objValue. The default, access and qualifier bytes play no part in the
            ' result.
            If Not (objValue Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

    ''' <summary>
    ''' Identifier &amp;HD, &amp;H15, access starting at &amp;H80; the buffers, default and rules
    ''' match PSSW1_2.
    ''' </summary>
    Public Class PSSW1_4

        ''' <summary>
        ''' Second identifier byte &amp;H15, one above PSSW1_3 and one below PSSW1_5.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H15}
        Private objQualificator As Byte
        Private utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' Six zeroed bytes at construction; the string and byte properties both rely on this fixed
        ''' length.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = &H80
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        Public Sub New()
            MyBase.New()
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
            Set(ByVal Value As Byte)
                ' Any Byte fits the 0 to 255 range, so the value is always stored.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property
        Public Property objVal() As String
            Get
                ' Decodes all six bytes, including any zero padding left by the setter.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Example: "AB" is two bytes, at most six, so it is written with four zero bytes
                ' after it. An eight-byte string would raise the exception and leave the buffer
                ' unchanged.
                If (ValueBytes.Length <= objValue.Length) Then
                    For cont As Int32 = 0 To (objValue.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objValue(cont) = ValueBytes(cont)
                        Else
                            objValue(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' An exact length match is required; the array is neither trimmed nor padded.
                If (Value.Length = objValue.Length) Then
                    objValue = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                ' The access byte accepts every Byte value, so no input reaches the exception.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Same byte-count rule as objVal. An empty string passes and zeroes the whole
                ' default.
                If (ValueBytes.Length <= objDefault.Length) Then
                    For cont As Int32 = 0 To (objDefault.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objDefault(cont) = ValueBytes(cont)
                        Else
                            objDefault(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If (Value.Length = objDefault.Length) Then
                    ' Shares the caller's array rather than copying it.
                    objDefault = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Function validate() As Boolean
            ' True as long as the value buffer reference exists, whatever bytes it holds.
            If Not (objValue Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Identifier &amp;HD, &amp;H16, access starting at &amp;H80; otherwise the same as PSSW1_2.
    ''' </summary>
    Public Class PSSW1_5

        ''' <summary>
        ''' Second identifier byte &amp;H16 in the consecutive run from &amp;H13 to &amp;H1A.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H16}
        Private objQualificator As Byte
        Private utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' Bound 5 means six bytes. Changing it changes the size limit of objVal and the exact
        ''' length objValBytes demands.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = &H80
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        Public Sub New()
            MyBase.New()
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
            Set(ByVal Value As Byte)
                ' Every Byte lies in 0 to 255, so the qualifier is always updated.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' Encoded first, so the later test counts bytes, not characters.
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Strings up to six encoded bytes are written. Longer ones throw before any byte
                ' changes.
                If (ValueBytes.Length <= objValue.Length) Then
                    For cont As Int32 = 0 To (objValue.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objValue(cont) = ValueBytes(cont)
                        Else
                            ' Zero fill covers the tail after the new bytes. Example: "12" leaves
                            ' bytes 2 to 5 at zero.
                            objValue(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Requires exactly six bytes. On a mismatch the existing buffer is kept.
                If (Value.Length = objValue.Length) Then
                    objValue = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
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
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                ' Returns the decoded default, starting from six identical bytes.
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' The same limit as objVal, checked against objDefault's current length.
                If (ValueBytes.Length <= objDefault.Length) Then
                    For cont As Int32 = 0 To (objDefault.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objDefault(cont) = ValueBytes(cont)
                        Else
                            objDefault(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' Only six-element arrays replace the default; others throw and leave it
                ' unchanged.
                If (Value.Length = objDefault.Length) Then
                    objDefault = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Function validate() As Boolean
            ' The result depends only on whether objValue exists, not on its contents.
            If Not (objValue Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Identifier &amp;HD, &amp;H17, access starting at &amp;H80; the fields and rules match
    ''' PSSW1_2.
    ''' </summary>
    Public Class PSSW1_6

        ''' <summary>
        ''' Second byte &amp;H17, fifth in the consecutive run that starts at &amp;H13.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H17}
        Private objQualificator As Byte
        Private utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' The six-byte value buffer, zeroed per instance by the field initializer.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = &H80
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        Public Sub New()
            MyBase.New()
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
            Set(ByVal Value As Byte)
                ' No Byte falls outside 0 to 255, so the setter stores whatever it receives.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                ' Returns the decoded buffer with any trailing U+0000 padding still attached.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Worked case: "abcdef" is six bytes and fills the buffer with no padding;
                ' "abcdefg" is seven and is refused.
                If (ValueBytes.Length <= objValue.Length) Then
                    For cont As Int32 = 0 To (objValue.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objValue(cont) = ValueBytes(cont)
                        Else
                            objValue(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' An exact six-byte array is needed; the reference is then shared with the caller.
                If (Value.Length = objValue.Length) Then
                    objValue = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                ' Accepts every Byte, so the starting &H80 may be replaced by any value.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Byte-count limit against objDefault; shorter strings are zero padded in place.
                If (ValueBytes.Length <= objDefault.Length) Then
                    For cont As Int32 = 0 To (objDefault.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objDefault(cont) = ValueBytes(cont)
                        Else
                            objDefault(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If (Value.Length = objDefault.Length) Then
                    ' Keeps the caller's array itself, so later edits to it change the default.
                    objDefault = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Function validate() As Boolean
            ' Reports only the presence of the value buffer.
            If Not (objValue Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Identifier &amp;HD, &amp;H18, access starting at &amp;H80; otherwise laid out like PSSW1_2.
    ''' </summary>
    Public Class PSSW1_7
        ''' <summary>
        ''' Second byte &amp;H18, one above PSSW1_6 and one below PSSW1_8.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H18}
        Private objQualificator As Byte
        Private utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' Six bytes, indices 0 to 5, zero at construction.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = &H80
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        Public Sub New()
            MyBase.New()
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
            Set(ByVal Value As Byte)
                ' The range test passes for every Byte, so the value is always stored.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                ' Trailing zero bytes decode to U+0000 and remain in the result.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Example: "1" is one byte, so byte 0 is set and bytes 1 to 5 become zero; a
                ' seven-byte string throws.
                If (ValueBytes.Length <= objValue.Length) Then
                    For cont As Int32 = 0 To (objValue.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objValue(cont) = ValueBytes(cont)
                        Else
                            objValue(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Accepts only six-byte arrays and stores them by reference.
                If (Value.Length = objValue.Length) Then
                    objValue = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                ' Every Byte is accepted for the access value.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Same rule as objVal for the default buffer; an over-long string leaves it
                ' untouched.
                If (ValueBytes.Length <= objDefault.Length) Then
                    For cont As Int32 = 0 To (objDefault.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objDefault(cont) = ValueBytes(cont)
                        Else
                            objDefault(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If (Value.Length = objDefault.Length) Then
                    ' Replacing the reference means later objDef writes land in the caller's
                    ' array.
                    objDefault = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Function validate() As Boolean
            ' Does not check the value's length or content, only that the buffer exists.
            If Not (objValue Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Identifier &amp;HD, &amp;H19, access starting at &amp;H80; fields and rules match PSSW1_2.
    ''' </summary>
    Public Class PSSW1_8
        ''' <summary>
        ''' Second byte &amp;H19 in the consecutive run from &amp;H13.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H19}
        Private objQualificator As Byte
        Private utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' A six-byte buffer that objVal overwrites in place and objValBytes can replace.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = &H80
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        Public Sub New()
            MyBase.New()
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
            Set(ByVal Value As Byte)
                ' Every Byte passes, so the qualifier takes any value assigned.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                ' Example: after objVal = "xy", this returns "xy" followed by four U+0000
                ' characters.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' A multi-byte character counts for each of its bytes: three two-byte characters
                ' fill the buffer exactly.
                If (ValueBytes.Length <= objValue.Length) Then
                    For cont As Int32 = 0 To (objValue.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objValue(cont) = ValueBytes(cont)
                        Else
                            objValue(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Six elements exactly; the array is stored without copying.
                If (Value.Length = objValue.Length) Then
                    objValue = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                ' Any Byte is stored as the access value.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Byte-length limit against objDefault, with zero padding of the rest.
                If (ValueBytes.Length <= objDefault.Length) Then
                    For cont As Int32 = 0 To (objDefault.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objDefault(cont) = ValueBytes(cont)
                        Else
                            objDefault(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If (Value.Length = objDefault.Length) Then
                    ' The stored default becomes the caller's array itself.
                    objDefault = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Function validate() As Boolean
            ' Only tests that objValue is set.
            If Not (objValue Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Identifier &amp;HD, &amp;H1A, the last of the consecutive run that starts at &amp;H13 in
    ''' PSSW1_2; access starts at &amp;H80.
    ''' </summary>
    Public Class PSSW1_9
        ''' <summary>
        ''' Second byte &amp;H1A follows &amp;H19 in PSSW1_8.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H1A}
        Private objQualificator As Byte
        Private utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' Six-byte value buffer, zeroed when the instance is created.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = &H80
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        Public Sub New()
            MyBase.New()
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
            Set(ByVal Value As Byte)
                ' The 0 to 255 test holds for every Byte, so the assignment always happens.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                ' Decodes all six bytes, trailing padding included.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Strings of up to six encoded bytes are written; longer ones throw with the
                ' buffer unchanged.
                If (ValueBytes.Length <= objValue.Length) Then
                    For cont As Int32 = 0 To (objValue.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objValue(cont) = ValueBytes(cont)
                        Else
                            objValue(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Requires exactly six bytes; the array is shared with the caller after
                ' assignment.
                If (Value.Length = objValue.Length) Then
                    objValue = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                ' Any Byte is accepted as the access value.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Same limit and padding for the default as objVal uses for the value.
                If (ValueBytes.Length <= objDefault.Length) Then
                    For cont As Int32 = 0 To (objDefault.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objDefault(cont) = ValueBytes(cont)
                        Else
                            objDefault(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If (Value.Length = objDefault.Length) Then
                    ' Stores the reference, so the caller and this object share the default array.
                    objDefault = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Function validate() As Boolean
            ' True while the value buffer exists, regardless of its bytes.
            If Not (objValue Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Identifier &amp;HD, &amp;H21, access starting at &amp;H40. Unlike PSSW1_2 to PSSW1_9, its
    ''' last default byte is &amp;H31 rather than &amp;H30.
    ''' </summary>
    Public Class PSSW2_0

        ''' <summary>
        ''' Second byte &amp;H21; this and PSSW2_1's &amp;H22 are outside the &amp;H13 to &amp;H1A
        ''' run.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H21}
        Private objQualificator As Byte
        Private utf8 As New System.Text.UTF8Encoding
        Private objValue(5) As Byte
        ''' <summary>
        ''' Starts at &amp;H40, which PSSW2_1 shares; the PSSW1 classes start at &amp;H80 or
        ''' &amp;H0.
        ''' </summary>
        Private objAccess As Byte = &H40
        ''' <summary>
        ''' The last byte differs from the first five. Writing a shorter string through objDef
        ''' zeroes it along with the other unused positions.
        ''' </summary>
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H31}

        Public Sub New()
            MyBase.New()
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
            Set(ByVal Value As Byte)
                ' Every Byte passes, so any qualifier is stored.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                ' Returns the decoded value with its zero padding as U+0000 characters.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Six encoded bytes at most; the exception leaves the old bytes in place.
                If (ValueBytes.Length <= objValue.Length) Then
                    For cont As Int32 = 0 To (objValue.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objValue(cont) = ValueBytes(cont)
                        Else
                            objValue(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' An exact six-byte array is needed, and it is then shared with the caller.
                If (Value.Length = objValue.Length) Then
                    objValue = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                ' The access byte may be set to any Byte, replacing the starting &H40.
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_access_not_allowed))
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                ' Before any write, decodes the initial default including its distinct last byte.
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim ValueBytes As Byte() = utf8.GetBytes(Value)

                ' Example: writing "1" puts its single byte at position 0 and zeroes positions 1
                ' to 5, so the distinct last byte is lost.
                If (ValueBytes.Length <= objDefault.Length) Then
                    For cont As Int32 = 0 To (objDefault.Length - 1)
                        If (cont < ValueBytes.Length) Then
                            objDefault(cont) = ValueBytes(cont)
                        Else
                            objDefault(cont) = 0
                        End If
                    Next
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' Only six-element arrays replace the default; the reference is kept, not copied.
                If (Value.Length = objDefault.Length) Then
                    objDefault = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_value_not_allowed))
                End If
            End Set
        End Property

        Public Function validate() As Boolean
            ' Depends only on objValue being present.
            If Not (objValue Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    Partial Public Class PSSW2_1

        ''' <summary>
        ''' Identifier &amp;HD, &amp;H22, one above PSSW2_0; the access byte starts at &amp;H40 like
        ''' PSSW2_0.
        ''' </summary>
        Private objectId() As Byte = {&HD, &H22}
        Private objQualificator As Byte
        Private utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' Upper bound 5 gives a six-byte buffer, zeroed at construction.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = &H40
        ''' <summary>
        ''' Six identical bytes, matching the defaults of PSSW1_2 to PSSW1_9 rather than PSSW2_0's.
        ''' </summary>
        Private objDefault() As Byte = {&H30, &H30, &H30, &H30, &H30, &H30}

        ''' <summary>
        ''' Field initializers run after MyBase.New, so each instance gets its own arrays.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Returns the identifier array itself, so its two bytes can be edited by the caller.
        ''' </summary>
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
                ' Every Byte lies in 0 to 255, so any qualifier is stored.
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw (New System.ApplicationException(clsCtrObj.CTR_error_Qualificator_not_allowed))
                End If
            End Set
        End Property

    End Class

End Class
