' Defines a family of nested classes that each hold one fixed-size record: a read-only two-byte
' identifier, a qualifier byte, an access byte, a value buffer and a default buffer. A value or
' default can be set as a string, which is UTF-8 encoded, copied into the existing buffer and
' zero-padded. It can also be set as a byte array, which must match the buffer length and then
' replaces the buffer. String getters decode the whole buffer, padding included. The classes
' differ in their identifier bytes, and PSSW4_0 also in its access byte and default bytes. PSSW3_1
' and PSSW4_1 are partial: here the first declares only its accessors and validate, and the second
' only its fields.
Partial Public Class clsCtrObj
    Partial Public Class PSSW3_1
        ''' <summary>
        ''' String view of the value buffer. The getter decodes every byte of the buffer, so zero
        ''' padding comes back as NUL characters. For example, "AB" stored in a six-byte buffer
        ''' reads back as "AB" followed by four NUL characters, not as "AB".
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' The string is encoded before any check, so the limit is in bytes, not
                ' characters. A character outside ASCII takes two or more UTF-8 bytes: three such
                ' two-byte characters fill six bytes, and a fourth would overflow.
                Dim v() As Byte = utf8.GetBytes(Value)
                ' The length check runs before any write, so an over-long value leaves the
                ' existing buffer exactly as it was. A value of equal length fills the buffer with
                ' no padding.
                If v.Length <= objValue.Length Then
                    ' The loop covers the whole buffer, not just the new bytes, so leftovers from
                    ' a longer earlier value are cleared. For example, "ABCDEF" followed by "XY"
                    ' leaves X, Y and four zero bytes in the buffer.
                    For c As Integer = 0 To objValue.Length - 1
                        If c < v.Length Then
                            objValue(c) = v(c)
                        Else
                            ' Positions past the encoded input are zeroed. An empty string
                            ' therefore turns the whole buffer into zeros.
                            objValue(c) = &H0
                        End If
                    Next
                Else
                    ' Input that encodes to more bytes than the buffer holds is rejected. The
                    ' buffer is never truncated to fit.
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw view of the value buffer. The getter hands out the internal array itself, so any
        ''' write made through the returned array changes the stored value directly.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' The replacement array must have exactly the current buffer length. A shorter
                ' array is rejected, unlike the string setter, which pads with zeros. A Nothing
                ' array fails when its Length is read, before the comparison.
                If Value.Length = objValue.Length Then
                    ' The caller's array is stored by reference, so caller and object share it
                    ' from then on. A later objVal set writes into that same array in place, and
                    ' the caller sees the change.
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' The access byte is kept as a single byte with no further checks on its value.
        ''' </summary>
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
        ''' <summary>
        ''' String view of the default buffer, handled exactly like objVal. It works on a separate
        ''' array, so setting the default never touches the current value and vice versa.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                ' As for objVal, the size limit applies to the UTF-8 byte count, not to the
                ' string's character count.
                Dim v() As Byte = utf8.GetBytes(Value)
                If v.Length <= objDefault.Length Then
                    ' The whole default buffer is rewritten, and bytes past the new text become
                    ' zero. A shorter default therefore cannot keep trailing bytes from the
                    ' initial default.
                    For c As Integer = 0 To objDefault.Length - 1
                        If c < v.Length Then
                            objDefault(c) = v(c)
                        Else
                            objDefault(c) = &H0
                        End If
                    Next
                Else
                    ' An over-long default throws before any byte is changed, so the previous
                    ' default survives intact.
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw access to the default buffer. The getter returns the live array, and the setter only
        ''' accepts arrays of the same length, which it stores by reference.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Reports only whether a value buffer exists. Its contents are not inspected, so an
        ''' all-zero buffer still counts as valid.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Holds one record with a six-byte value and a six-byte default. Its identifier differs from
    ''' its sibling classes only in the second byte.
    ''' </summary>
    Public Class PSSW3_2
        ''' <summary>
        ''' The identifier is set at construction and has no setter. It is exposed only through
        ''' objId.
        ''' </summary>
        Dim objectId() As Byte = New Byte(1) {&HD, &H33}
        ''' <summary>
        ''' Returns the identifier array itself rather than a copy.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        ''' <summary>
        ''' The field has no initializer, so the qualifier starts at zero until objQlf is set.
        ''' </summary>
        Dim objQualificator As Byte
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
        ''' <summary>
        ''' Each instance keeps its own encoder, and objVal and objDef both use it for conversion in
        ''' either direction.
        ''' </summary>
        Dim utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' Declared with bounds 0 To 5, so the buffer holds six bytes, all zero at first. Until it
        ''' is set, objVal reads back as six NUL characters.
        ''' </summary>
        Dim objValue(0 To 5) As Byte
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' Encoding first means the six-byte limit counts UTF-8 bytes. For example,
                ' "1234567" encodes to seven bytes and is rejected.
                Dim v() As Byte = utf8.GetBytes(Value)
                If v.Length <= objValue.Length Then
                    ' Every one of the six positions is written on each set, copying where input
                    ' exists and zeroing the rest.
                    For c As Integer = 0 To objValue.Length - 1
                        If c < v.Length Then
                            objValue(c) = v(c)
                        Else
                            objValue(c) = &H0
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
                ' Only a six-byte array is accepted. The accepted array becomes the buffer itself,
                ' shared with the caller.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' The access byte starts at &amp;H20, and this initial value is the same in every sibling
        ''' class except PSSW4_0.
        ''' </summary>
        Dim objAccess As Byte = &H20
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
        ''' <summary>
        ''' The default starts as six fixed bytes, distinct from the all-zero value buffer. objDef
        ''' decodes them as a six-character string.
        ''' </summary>
        Dim objDefault() As Byte = New Byte(5) {&H30, &H30, &H30, &H30, &H30, &H30}
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' The default keeps its six-byte size: strings may be shorter and are zero-padded,
                ' but never longer.
                If v.Length <= objDefault.Length Then
                    For c As Integer = 0 To objDefault.Length - 1
                        If c < v.Length Then
                            objDefault(c) = v(c)
                        Else
                            objDefault(c) = &H0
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
                ' As with objValBytes, the length must match exactly, and the array is then shared
                ' rather than copied.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' True whenever the value buffer is allocated. Because the buffer is created at
        ''' declaration, a fresh instance already passes.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Same record layout as PSSW3_2: six-byte value and default buffers, access byte &amp;H20,
    ''' qualifier zero. Only the second identifier byte differs.
    ''' </summary>
    Public Class PSSW3_3
        ''' <summary>
        ''' The fixed identifier is the only member that distinguishes this class's data from the
        ''' previous one.
        ''' </summary>
        Dim objectId() As Byte = New Byte(1) {&HD, &H34}
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        ''' <summary>
        ''' The qualifier begins at zero and is changed only through objQlf.
        ''' </summary>
        Dim objQualificator As Byte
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
        Dim utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' A six-byte value buffer that starts zeroed. Its size never changes, because both setters
        ''' enforce it.
        ''' </summary>
        Dim objValue(0 To 5) As Byte
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                ' For example, "12" encodes to two bytes, well within the six-byte limit.
                ' Positions 2 through 5 are then zeroed by the loop.
                Dim v() As Byte = utf8.GetBytes(Value)
                If v.Length <= objValue.Length Then
                    For c As Integer = 0 To objValue.Length - 1
                        If c < v.Length Then
                            objValue(c) = v(c)
                        Else
                            objValue(c) = &H0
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
                ' A mismatched length throws and keeps the old buffer; a matching array is shared
                ' with the caller from then on.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Dim objAccess As Byte = &H20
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
        ''' <summary>
        ''' The initial default is six fixed bytes. objDef returns their UTF-8 decoding.
        ''' </summary>
        Dim objDefault() As Byte = New Byte(5) {&H30, &H30, &H30, &H30, &H30, &H30}
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' The check against the default length comes before the loop, so a rejected string
                ' changes nothing.
                If v.Length <= objDefault.Length Then
                    For c As Integer = 0 To objDefault.Length - 1
                        If c < v.Length Then
                            objDefault(c) = v(c)
                        Else
                            objDefault(c) = &H0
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
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Checks only that the value buffer exists, not what it contains.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Same layout and defaults as the two classes above, with its own identifier.
    ''' </summary>
    Public Class PSSW3_4
        ''' <summary>
        ''' A read-only two-byte identifier that has no setter.
        ''' </summary>
        Dim objectId() As Byte = New Byte(1) {&HD, &H35}
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        ''' <summary>
        ''' The qualifier is zero until assigned.
        ''' </summary>
        Dim objQualificator As Byte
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
        Dim utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' The six-byte value buffer is shared with callers through objValBytes.
        ''' </summary>
        Dim objValue(0 To 5) As Byte
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' An encoded value longer than six bytes throws. Anything up to six bytes is
                ' copied and padded with zeros.
                If v.Length <= objValue.Length Then
                    For c As Integer = 0 To objValue.Length - 1
                        If c < v.Length Then
                            objValue(c) = v(c)
                        Else
                            objValue(c) = &H0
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
                ' A six-byte array replaces the buffer outright, so earlier references to the old
                ' buffer obtained via the getter no longer reflect this object.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Dim objAccess As Byte = &H20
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
        ''' <summary>
        ''' Six fixed default bytes, separate from the value buffer.
        ''' </summary>
        Dim objDefault() As Byte = New Byte(5) {&H30, &H30, &H30, &H30, &H30, &H30}
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' Same rule as the value setter: at most six encoded bytes, with the remainder
                ' zeroed.
                If v.Length <= objDefault.Length Then
                    For c As Integer = 0 To objDefault.Length - 1
                        If c < v.Length Then
                            objDefault(c) = v(c)
                        Else
                            objDefault(c) = &H0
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
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' A freshly built instance already returns True, because the value buffer is allocated at
        ''' declaration.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Another record class with the shared layout: six-byte value and default buffers, access
    ''' &amp;H20, qualifier zero.
    ''' </summary>
    Public Class PSSW3_5
        ''' <summary>
        ''' This class's fixed identifier; only its second byte differs from its neighbours.
        ''' </summary>
        Dim objectId() As Byte = New Byte(1) {&HD, &H36}
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        Dim objQualificator As Byte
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
        ''' <summary>
        ''' The per-instance UTF-8 encoder used for both string properties.
        ''' </summary>
        Dim utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' Six zero bytes at construction, so reading objVal before any set yields six NUL
        ''' characters.
        ''' </summary>
        Dim objValue(0 To 5) As Byte
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' The limit is on the byte count after encoding. For example, six ASCII digits fit
                ' exactly, leaving no padding.
                If v.Length <= objValue.Length Then
                    For c As Integer = 0 To objValue.Length - 1
                        If c < v.Length Then
                            objValue(c) = v(c)
                        Else
                            objValue(c) = &H0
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
                ' Only an exact six-byte array is accepted, and it is kept by reference.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' The access byte starts at &amp;H20.
        ''' </summary>
        Dim objAccess As Byte = &H20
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
        ''' <summary>
        ''' The initial default bytes are identical to those of PSSW3_2 through PSSW3_9.
        ''' </summary>
        Dim objDefault() As Byte = New Byte(5) {&H30, &H30, &H30, &H30, &H30, &H30}
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' A string default shorter than six bytes is padded with zeros, not with the
                ' initial default bytes.
                If v.Length <= objDefault.Length Then
                    For c As Integer = 0 To objDefault.Length - 1
                        If c < v.Length Then
                            objDefault(c) = v(c)
                        Else
                            objDefault(c) = &H0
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
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Tests only whether the value buffer exists.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Same record layout as its siblings, distinguished by its identifier.
    ''' </summary>
    Public Class PSSW3_6
        ''' <summary>
        ''' A fixed identifier with no setter.
        ''' </summary>
        Dim objectId() As Byte = New Byte(1) {&HD, &H37}
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        Dim objQualificator As Byte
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
        ''' <summary>
        ''' Each instance has its own encoder rather than sharing one across the class.
        ''' </summary>
        Dim utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' A six-byte value buffer, zeroed at creation.
        ''' </summary>
        Dim objValue(0 To 5) As Byte
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' The check happens before copying, so over-long input leaves the old value
                ' unchanged.
                If v.Length <= objValue.Length Then
                    For c As Integer = 0 To objValue.Length - 1
                        If c < v.Length Then
                            objValue(c) = v(c)
                        Else
                            objValue(c) = &H0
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
                ' The incoming array must be six bytes long; it is then shared with the caller.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Dim objAccess As Byte = &H20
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
        ''' <summary>
        ''' Six fixed default bytes.
        ''' </summary>
        Dim objDefault() As Byte = New Byte(5) {&H30, &H30, &H30, &H30, &H30, &H30}
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' The default setter zero-fills beyond the supplied bytes, so trailing initial
                ' bytes do not survive a shorter default.
                If v.Length <= objDefault.Length Then
                    For c As Integer = 0 To objDefault.Length - 1
                        If c < v.Length Then
                            objDefault(c) = v(c)
                        Else
                            objDefault(c) = &H0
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
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns True for any allocated value buffer, whatever its contents.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Record class with the shared layout and its own identifier.
    ''' </summary>
    Public Class PSSW3_7
        ''' <summary>
        ''' A two-byte identifier, fixed for the class's lifetime.
        ''' </summary>
        Dim objectId() As Byte = New Byte(1) {&HD, &H38}
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        Dim objQualificator As Byte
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
        Dim utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' The value buffer holds six bytes and starts zeroed.
        ''' </summary>
        Dim objValue(0 To 5) As Byte
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' Text that encodes to more than six bytes is rejected with the value-not-allowed
                ' error.
                If v.Length <= objValue.Length Then
                    For c As Integer = 0 To objValue.Length - 1
                        If c < v.Length Then
                            objValue(c) = v(c)
                        Else
                            objValue(c) = &H0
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
                ' An exact six-byte array replaces the buffer by reference.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' The initial access byte is &amp;H20.
        ''' </summary>
        Dim objAccess As Byte = &H20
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
        ''' <summary>
        ''' Six fixed default bytes.
        ''' </summary>
        Dim objDefault() As Byte = New Byte(5) {&H30, &H30, &H30, &H30, &H30, &H30}
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                If v.Length <= objDefault.Length Then
                    For c As Integer = 0 To objDefault.Length - 1
                        If c < v.Length Then
                            objDefault(c) = v(c)
                        Else
                            objDefault(c) = &H0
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
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Only the existence of the value buffer is checked.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Record class with the shared layout and its own identifier.
    ''' </summary>
    Public Class PSSW3_8
        ''' <summary>
        ''' The fixed two-byte identifier, readable through objId.
        ''' </summary>
        Dim objectId() As Byte = New Byte(1) {&HD, &H39}
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        Dim objQualificator As Byte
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
        Dim utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' The six-byte value buffer, initially zero.
        ''' </summary>
        Dim objValue(0 To 5) As Byte
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' For example, a string of three two-byte UTF-8 characters fills all six bytes and
                ' is accepted, while four such characters would need eight bytes and are rejected.
                If v.Length <= objValue.Length Then
                    For c As Integer = 0 To objValue.Length - 1
                        If c < v.Length Then
                            objValue(c) = v(c)
                        Else
                            objValue(c) = &H0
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
                ' The replacement array must have length six and is stored without copying.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Dim objAccess As Byte = &H20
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
        ''' <summary>
        ''' Six fixed default bytes, kept separate from the value.
        ''' </summary>
        Dim objDefault() As Byte = New Byte(5) {&H30, &H30, &H30, &H30, &H30, &H30}
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                If v.Length <= objDefault.Length Then
                    For c As Integer = 0 To objDefault.Length - 1
                        If c < v.Length Then
                            objDefault(c) = v(c)
                        Else
                            objDefault(c) = &H0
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
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' True whenever the value buffer is allocated.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Record class with the shared layout and its own identifier.
    ''' </summary>
    Public Class PSSW3_9
        ''' <summary>
        ''' The fixed identifier for this class.
        ''' </summary>
        Dim objectId() As Byte = New Byte(1) {&HD, &H3A}
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        Dim objQualificator As Byte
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
        Dim utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' The six-byte value buffer, zeroed at creation.
        ''' </summary>
        Dim objValue(0 To 5) As Byte
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' The size check counts encoded bytes, and the loop that follows rewrites all six
                ' positions.
                If v.Length <= objValue.Length Then
                    For c As Integer = 0 To objValue.Length - 1
                        If c < v.Length Then
                            objValue(c) = v(c)
                        Else
                            objValue(c) = &H0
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
                ' Only a six-byte array is accepted, and the buffer then shares it with the
                ' caller.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Dim objAccess As Byte = &H20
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
        ''' <summary>
        ''' Six fixed default bytes.
        ''' </summary>
        Dim objDefault() As Byte = New Byte(5) {&H30, &H30, &H30, &H30, &H30, &H30}
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                If v.Length <= objDefault.Length Then
                    For c As Integer = 0 To objDefault.Length - 1
                        If c < v.Length Then
                            objDefault(c) = v(c)
                        Else
                            objDefault(c) = &H0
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
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Tests only that the value buffer is present.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Same members as the PSSW3 classes, but with different initial data: the access byte starts
    ''' at &amp;H10 instead of &amp;H20, and the last default byte differs.
    ''' </summary>
    Public Class PSSW4_0
        ''' <summary>
        ''' The fixed two-byte identifier; as in the other classes, its first byte is &amp;HD.
        ''' </summary>
        Dim objectId() As Byte = New Byte(1) {&HD, &H41}
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        Dim objQualificator As Byte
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
        Dim utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' A six-byte value buffer, zeroed at creation like the siblings.
        ''' </summary>
        Dim objValue(0 To 5) As Byte
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' The same six-byte limit and zero padding as the other classes.
                If v.Length <= objValue.Length Then
                    For c As Integer = 0 To objValue.Length - 1
                        If c < v.Length Then
                            objValue(c) = v(c)
                        Else
                            objValue(c) = &H0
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
                ' A six-byte array replaces the buffer and is shared with the caller.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Starts at &amp;H10, unlike the &amp;H20 used by the PSSW3 classes in this file.
        ''' </summary>
        Dim objAccess As Byte = &H10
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
        ''' <summary>
        ''' The first five default bytes match the siblings, and the sixth is &amp;H31 instead of
        ''' &amp;H30. objDef therefore decodes to a different six-character string.
        ''' </summary>
        Dim objDefault() As Byte = New Byte(5) {&H30, &H30, &H30, &H30, &H30, &H31}
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim v() As Byte = utf8.GetBytes(Value)
                ' Setting a string default replaces all six bytes, including the distinct last
                ' byte, with the encoded text and zero padding.
                If v.Length <= objDefault.Length Then
                    For c As Integer = 0 To objDefault.Length - 1
                        If c < v.Length Then
                            objDefault(c) = v(c)
                        Else
                            objDefault(c) = &H0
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
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns True whenever the value buffer is allocated, the same as in the sibling classes.
        ''' </summary>
        Public Function validate() As Boolean
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    Partial Public Class PSSW4_1
        ''' <summary>
        ''' PSSW4_1 declares only its fields here, and its identifier is fixed at construction.
        ''' </summary>
        Dim objectId() As Byte = New Byte(1) {&HD, &H42}
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        ''' <summary>
        ''' The qualifier field starts at zero and is exposed through objQlf.
        ''' </summary>
        Dim objQualificator As Byte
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
        ''' <summary>
        ''' The encoder available to the string conversions of this class.
        ''' </summary>
        Dim utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' A six-byte value buffer, zeroed at creation.
        ''' </summary>
        Dim objValue(0 To 5) As Byte
        ''' <summary>
        ''' The access byte starts at &amp;H10, as in PSSW4_0.
        ''' </summary>
        Dim objAccess As Byte = &H10
        ''' <summary>
        ''' Six fixed default bytes, all equal to &amp;H30, matching the PSSW3 classes rather than
        ''' PSSW4_0.
        ''' </summary>
        Dim objDefault() As Byte = New Byte(5) {&H30, &H30, &H30, &H30, &H30, &H30}
    End Class

End Class
