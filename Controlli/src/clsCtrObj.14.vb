' Defines nested classes of clsCtrObj that each describe one object as fixed-size byte buffers: a
' two-byte identifier, a qualificator byte, an access byte, a current value and a default value.
' The PSSW4 classes expose the value and the default both as UTF-8 text and as raw bytes. Their
' text setters encode the string, reject it if it is longer than the buffer, and otherwise
' overwrite the buffer in place with zero padding. Byte setters swap in a whole new array only
' when its length matches. The KEY classes work with raw eight-byte buffers only, and validate
' just reports whether a value buffer exists.
Imports System.Text
Partial Public Class clsCtrObj
    'classes for objects PSSW.4.x
    Partial Public Class PSSW4_1

        ''' <summary>
        ''' The getter decodes the whole objValue buffer, trailing zero bytes included, so a short
        ''' value comes back padded with U+0000 characters. For example, after setting "AB" on a
        ''' six-byte buffer, the getter yields "AB" followed by four null characters. Code that
        ''' compares the text needs to allow for that padding.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                ' The limit is counted in encoded bytes, not characters. An ASCII letter takes one
                ' byte, but "é" takes two under UTF-8, so fewer non-ASCII characters fit. A
                ' Nothing string makes GetBytes throw ArgumentNullException before any check or
                ' write.
                b = utf8.GetBytes(Value)
                ' If the encoded text is too long, the exception is raised before any byte is
                ' written, so the stored value keeps its previous content. An empty string passes
                ' the test and zeroes every byte.
                If b.Length <= objValue.Length Then
                    ' Writing index by index into the existing array keeps its length fixed. Any
                    ' reference previously obtained from objValBytes therefore sees the new
                    ' content immediately.
                    For i = 0 To objValue.Length - 1
                        If i < b.Length Then
                            objValue(i) = b(i)
                        Else
                            ' Clearing the slots after the encoded text matters: otherwise bytes
                            ' from a longer earlier value would survive. For example, "ABCD"
                            ' followed by "XY" would leave "XYCD" instead of "XY" plus zeros.
                            objValue(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the internal array itself, not a copy. Whatever a caller writes into
        ''' it changes the stored value directly, with none of the length or encoding checks.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Only an array of exactly the current length is accepted, so the buffer size set
                ' at creation holds for the object's lifetime. The caller's array becomes the
                ' stored buffer, and the caller keeps a live reference to it. Passing Nothing
                ' raises NullReferenceException on Value.Length.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The access byte is stored as given and returned unchanged by the getter. No other member
        ''' in this class reads it.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Works like objVal but on objDefault. The two buffers are separate arrays from the start,
        ''' so setting the default text never alters the current value, and vice versa.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                ' Uses the same byte-count rule as objVal. With a six-byte default, "abcdef" fits
                ' exactly with no padding, while "abcdefg" throws and leaves objDefault unchanged.
                b = utf8.GetBytes(Value)
                If b.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < b.Length Then
                            objDefault(i) = b(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Assigning one buffer to the other, for example setting objDefBytes to the array returned
        ''' by objValBytes, makes both fields refer to the same array. After that, any write through
        ''' objVal or objDef changes both the value and the default.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only checks that the value buffer exists. It looks neither at its content nor at the
        ''' default buffer.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

    ''' <summary>
    ''' Object with identifier bytes 13 and 67, holding a six-byte value and a six-byte default.
    ''' Every instance carries its own UTF-8 encoder for the text properties.
    ''' </summary>
    Public Class PSSW4_2
        ''' <summary>
        ''' Two identifier bytes assigned once in New. No setter replaces this array.
        ''' </summary>
        Dim objectId() As Byte
        Dim objQualificator As Byte
        ''' <summary>
        ''' Encoder used by objVal and objDef in both directions. It is created in New, so the text
        ''' properties depend on the constructor having run.
        ''' </summary>
        Dim utf8 As System.Text.UTF8Encoding
        ''' <summary>
        ''' The value buffer's length is fixed at six by New. Every setter below keeps that length:
        ''' the text setter writes in place, and the byte setter accepts only six-byte arrays.
        ''' </summary>
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        ''' <summary>
        ''' Builds the initial state: identifier, encoder, a zeroed six-byte value, access 16 and a
        ''' default of six bytes each 48. The qualificator is not set here, so it keeps the Byte
        ''' default of zero.
        ''' </summary>
        Public Sub New()
            objectId = New Byte() {13, 67}
            utf8 = New System.Text.UTF8Encoding
            ' ReDim with upper bound 5 allocates indices 0 through 5, six bytes all zero. Until
            ' the value is set, objVal returns six U+0000 characters.
            ReDim objValue(5)
            objAccess = 16
            ' The upper bound 5 and the six initializer values must agree, since Visual Basic
            ' rejects a mismatched count at compile time. Enlarging the default means changing
            ' both.
            objDefault = New Byte(5) {48, 48, 48, 48, 48, 48}
        End Sub

        ''' <summary>
        ''' ReadOnly only stops callers from replacing the array. They can still change its two
        ''' elements through the returned reference.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ''' <summary>
        ''' Holds a single qualificator byte, stored and returned as is. It starts at zero because
        ''' New leaves it unassigned.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' For example, "12345" encodes to five bytes and leaves index 5 at zero. "1234567" encodes
        ''' to seven bytes, which exceeds six, so it throws.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' The comparison uses the current buffer length, which a successful objValBytes
                ' assignment can only replace with another six-byte array, so the limit stays six.
                If b.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < b.Length Then
                            objValue(i) = b(i)
                        Else
                            objValue(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Because the same array is returned on every call, two readers of objValBytes share one
        ''' buffer. A later objVal assignment is visible to both.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' A five- or seven-byte array throws, and the previous buffer stays in place.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The access byte starts at 16 from New and changes only through this setter.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decodes objDefault in full, so a default shorter than six bytes returns with trailing
        ''' null characters, just like objVal.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' Setting the default to "ab" stores 97, 98 followed by four zeros, replacing all
                ' six constructor bytes.
                If b.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < b.Length Then
                            objDefault(i) = b(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Accepts a six-byte array as the new default. Like objValBytes, it keeps the caller's
        ''' array rather than copying it.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' New allocates objValue, and every setter either writes into it or replaces it with a
        ''' non-Nothing array of equal length. A constructed instance therefore returns True here.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Same layout and defaults as PSSW4_2; only the second identifier byte differs, 68 here.
    ''' </summary>
    Public Class PSSW4_3
        Dim objectId() As Byte
        Dim objQualificator As Byte
        Dim utf8 As System.Text.UTF8Encoding
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        Public Sub New()
            objectId = New Byte() {13, 68}
            utf8 = New System.Text.UTF8Encoding
            ' Six zero bytes, indices 0 to 5, so a fresh value decodes as six null characters.
            ReDim objValue(5)
            objAccess = 16
            ' Default starts as six bytes each 48, replaced only through objDef or objDefBytes.
            objDefault = New Byte(5) {48, 48, 48, 48, 48, 48}
        End Sub

        ''' <summary>
        ''' Returns the live identifier array, so modifying an element of it changes this instance's
        ''' identifier.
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
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' Text of exactly six encoded bytes fills the buffer with no zero padding. Three
                ' two-byte characters also fill it exactly.
                If b.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < b.Length Then
                            objValue(i) = b(i)
                        Else
                            objValue(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' The accepted length is whatever the current buffer has, six after New.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                ' A null string throws from GetBytes, so objDefault is left as it was.
                b = utf8.GetBytes(Value)
                If b.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < b.Length Then
                            objDefault(i) = b(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reports only that the value buffer is allocated, which New guarantees for this class.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Same layout and defaults as PSSW4_2, with second identifier byte 69.
    ''' </summary>
    Public Class PSSW4_4
        Dim objectId() As Byte
        Dim objQualificator As Byte
        Dim utf8 As System.Text.UTF8Encoding
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        Public Sub New()
            objectId = New Byte() {13, 69}
            utf8 = New System.Text.UTF8Encoding
            ' Value buffer of six zero bytes, fixed in length from here on.
            ReDim objValue(5)
            objAccess = 16
            objDefault = New Byte(5) {48, 48, 48, 48, 48, 48}
        End Sub

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ''' <summary>
        ''' Qualificator starts at zero and is only changed by this setter.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' A failed check leaves every byte untouched, so no partial write can happen.
                If b.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < b.Length Then
                            objValue(i) = b(i)
                        Else
                            ' Pads each slot past the encoded text with zero. Setting "A" here
                            ' stores 65 then five zeros.
                            objValue(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' After a successful assignment, the array passed in is the stored value, so the
                ' caller and this object share it.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                ' Encoding happens before the length test, so the limit applies to the byte count
                ' after UTF-8 conversion.
                b = utf8.GetBytes(Value)
                If b.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < b.Length Then
                            objDefault(i) = b(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Has no effect on the stored state.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Same layout and defaults as PSSW4_2, with second identifier byte 70.
    ''' </summary>
    Public Class PSSW4_5
        Dim objectId() As Byte
        Dim objQualificator As Byte
        Dim utf8 As System.Text.UTF8Encoding
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        Public Sub New()
            objectId = New Byte() {13, 70}
            utf8 = New System.Text.UTF8Encoding
            ' Allocates six zero bytes, the size every later value must match.
            ReDim objValue(5)
            objAccess = 16
            objDefault = New Byte(5) {48, 48, 48, 48, 48, 48}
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
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                ' Text of four characters with one two-byte character encodes to five bytes and
                ' fits, leaving index 5 at zero.
                b = utf8.GetBytes(Value)
                If b.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < b.Length Then
                            objValue(i) = b(i)
                        Else
                            objValue(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Rejects any array whose length differs from the current six.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                ' The default buffer is overwritten in place, so an earlier reference from
                ' objDefBytes sees the new default text.
                b = utf8.GetBytes(Value)
                If b.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < b.Length Then
                            objDefault(i) = b(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' True whenever the value buffer exists.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function


    End Class

    ''' <summary>
    ''' Same layout and defaults as PSSW4_2, with second identifier byte 71.
    ''' </summary>
    Public Class PSSW4_6
        Dim objectId() As Byte
        Dim objQualificator As Byte
        Dim utf8 As System.Text.UTF8Encoding
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        Public Sub New()
            objectId = New Byte() {13, 71}
            utf8 = New System.Text.UTF8Encoding
            ' Six-byte zeroed value buffer. The text setter relies on this length as its upper
            ' limit.
            ReDim objValue(5)
            objAccess = 16
            objDefault = New Byte(5) {48, 48, 48, 48, 48, 48}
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
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' An empty string passes this test and turns all six bytes to zero.
                If b.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < b.Length Then
                            objValue(i) = b(i)
                        Else
                            objValue(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' A Nothing argument fails on Value.Length with NullReferenceException rather than
                ' the ApplicationException below.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                ' Same encode-then-measure order as objVal, applied to the separate default
                ' buffer.
                b = utf8.GetBytes(Value)
                If b.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < b.Length Then
                            objDefault(i) = b(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Checks only the value buffer, not the default.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Same layout and defaults as PSSW4_2, with second identifier byte 72.
    ''' </summary>
    Public Class PSSW4_7
        Dim objectId() As Byte
        Dim objQualificator As Byte
        Dim utf8 As System.Text.UTF8Encoding
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        Public Sub New()
            objectId = New Byte() {13, 72}
            utf8 = New System.Text.UTF8Encoding
            ' Value starts as six zero bytes, independent of the default buffer.
            ReDim objValue(5)
            objAccess = 16
            objDefault = New Byte(5) {48, 48, 48, 48, 48, 48}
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
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' The test is less than or equal, so a six-byte encoding is accepted and a
                ' seven-byte one is refused.
                If b.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < b.Length Then
                            objValue(i) = b(i)
                        Else
                            objValue(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Equal length is the sole condition, and byte content is not inspected.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' "xyz" stores three bytes and zeroes the remaining three default slots.
                If b.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < b.Length Then
                            objDefault(i) = b(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' A constructed instance has a value buffer, so this returns True.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function


    End Class

    ''' <summary>
    ''' Same layout and defaults as PSSW4_2, with second identifier byte 73.
    ''' </summary>
    Public Class PSSW4_8
        Dim objectId() As Byte
        Dim objQualificator As Byte
        Dim utf8 As System.Text.UTF8Encoding
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        Public Sub New()
            objectId = New Byte() {13, 73}
            utf8 = New System.Text.UTF8Encoding
            ' Six-element value array, zero-filled by ReDim.
            ReDim objValue(5)
            objAccess = 16
            objDefault = New Byte(5) {48, 48, 48, 48, 48, 48}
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
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' An eight-byte encoding exceeds the six-byte buffer, so it throws and the old
                ' value remains.
                If b.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < b.Length Then
                            objValue(i) = b(i)
                        Else
                            objValue(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Replaces the buffer reference. The old array is no longer held by this object.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' The length limit comes from the current default buffer, six bytes unless
                ' replaced with another six-byte array.
                If b.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < b.Length Then
                            objDefault(i) = b(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Depends only on whether objValue is Nothing.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function


    End Class

    ''' <summary>
    ''' Same layout and defaults as PSSW4_2, with second identifier byte 74, the last of the PSSW4
    ''' series here.
    ''' </summary>
    Public Class PSSW4_9
        Dim objectId() As Byte
        Dim objQualificator As Byte
        Dim utf8 As System.Text.UTF8Encoding
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        Public Sub New()
            objectId = New Byte() {13, 74}
            utf8 = New System.Text.UTF8Encoding
            ' Allocates the six-byte value buffer that fixes the length for every setter.
            ReDim objValue(5)
            objAccess = 16
            objDefault = New Byte(5) {48, 48, 48, 48, 48, 48}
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
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' Two three-byte characters make six bytes and fit exactly, while a third would
                ' overflow.
                If b.Length <= objValue.Length Then
                    For i = 0 To objValue.Length - 1
                        If i < b.Length Then
                            objValue(i) = b(i)
                        Else
                            objValue(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' A six-byte array is kept as the stored value; any other length throws.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim i As Integer

                b = utf8.GetBytes(Value)
                ' Throws before writing, so a rejected default leaves the old default intact.
                If b.Length <= objDefault.Length Then
                    For i = 0 To objDefault.Length - 1
                        If i < b.Length Then
                            objDefault(i) = b(i)
                        Else
                            objDefault(i) = 0
                        End If
                    Next
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns True once New has run.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function


    End Class

    ''' <summary>
    ''' Object with identifier bytes 13 and 81, an eight-byte value and an eight-byte default, both
    ''' zero at start, and access 0. There is no encoder and no text property, so the buffers are
    ''' reached only as raw bytes.
    ''' </summary>
    Public Class KEY_0
        Dim objectId() As Byte
        Dim objQualificator As Byte
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        Public Sub New()
            objectId = New Byte() {13, 81}
            ' Upper bound 7 gives eight zero bytes, and every later objValBytes assignment must
            ' also be eight bytes.
            ReDim objValue(7)
            objAccess = 0
            ' Default buffer of eight zero bytes, a separate array from the value.
            ReDim objDefault(7)
        End Sub

        ''' <summary>
        ''' The two-byte identifier array is returned by reference, as in the PSSW4 classes.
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
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' An eight-byte array is accepted; a six- or sixteen-byte array throws and leaves the old
        ''' buffer.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' The accepted array is stored without copying, so later changes the caller makes
                ' to it alter this object's value.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The access byte starts at 0 in this class, unlike the 16 used by the PSSW4 classes.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objAccess = Value
                Else
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same equal-length rule as objValBytes, applied to the eight-byte default.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only reports that the eight-byte value buffer exists.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function


    End Class

    ''' <summary>
    ''' Same shape as KEY_0, with second identifier byte 82.
    ''' </summary>
    Public Class KEY_1
        Dim objectId() As Byte
        Dim objQualificator As Byte
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        Public Sub New()
            objectId = New Byte() {13, 82}
            ' Eight zero bytes; this length is the one objValBytes enforces.
            ReDim objValue(7)
            objAccess = 0
            ' The default is allocated separately, so changing the value never changes it.
            ReDim objDefault(7)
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
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' A Nothing argument throws NullReferenceException on the length check before any
                ' assignment.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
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
                    Throw New System.ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal Value As Byte())
                ' The caller's eight-byte array becomes the default by reference.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New System.ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' True for any instance built by New.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function


    End Class

    Partial Public Class KEY_2
        ''' <summary>
        ''' Same field set as KEY_0 and KEY_1: identifier, qualificator, value, access and default.
        ''' </summary>
        Dim objectId() As Byte
        Dim objQualificator As Byte
        Dim objValue() As Byte
        Dim objAccess As Byte
        Dim objDefault() As Byte

        ''' <summary>
        ''' Sets identifier bytes 13 and 83, allocates eight-byte value and default buffers filled
        ''' with zeros, and sets access to 0.
        ''' </summary>
        Public Sub New()
            objectId = New Byte() {13, 83}
            ReDim objValue(7)
            objAccess = 0
            ReDim objDefault(7)
        End Sub

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ''' <summary>
        ''' The qualificator starts at zero, since New does not assign it.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    objQualificator = Value
                Else
                    Throw New System.ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

    End Class

End Class
