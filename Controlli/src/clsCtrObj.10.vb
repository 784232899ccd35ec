' Holds a family of nested classes inside clsCtrObj. Each one describes a single object with a
' two-byte identifier, a qualificator byte, an access byte and two fixed-length byte buffers, one
' for the current value and one for the default. Strings pass through a per-instance UTF8Encoding
' taken from System.Text. The string setters encode the text, reject anything longer than the
' buffer, and copy into the existing array with zero padding. The string getters decode the whole
' buffer. The byte-array properties hand out and accept the buffers themselves, but only at the
' buffer's exact length, so each buffer keeps its size. Members can be called in any order; the
' classes differ only in the second identifier byte and in how access and the default buffer
' start.
Imports System.Text

Partial Public Class clsCtrObj

#Region "Objects definitions"
    Partial Public Class PSSW0_1

        ''' <summary>
        ''' Text view of the value buffer. Both directions go through utf8, so the limit that
        ''' matters is the buffer's length in bytes, not the number of characters in the string.
        ''' </summary>
        Public Property objVal() As String
            Get
                ' Decodes every byte of objValue, padding included. A value written as "AB"
                ' therefore reads back as "AB" followed by NUL characters up to the buffer's
                ' length, so a caller comparing it against "AB" has to strip them first.
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                ' Encodes before checking, because a character outside ASCII takes two or more
                ' UTF-8 bytes. The byte count pValue_length can therefore exceed Value.Length.
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                ' Rejects only an encoding strictly longer than the buffer, so an exact fit is
                ' accepted. The array is never resized here, so it keeps the size it was created
                ' with.
                If Not pValue_length > objValue.Length Then
                    ' Writes into the existing array instead of assigning a new one, so an array a
                    ' caller got earlier from objValBytes sees the new contents. An empty string
                    ' sets every position to 0.
                    For I = 0 To objValue.Length - 1
                        If I < pValue_length Then
                            objValue(I) = pByte(I)
                        Else
                            objValue(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    ' Thrown before any byte is written, so an overlong string leaves the previous
                    ' value untouched.
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw view of the same buffer that objVal reads and writes.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                ' Returns the field itself, so a caller writing into the returned array changes
                ' this object's value directly, with no length check.
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Accepts only an array of exactly the current length, which keeps the size that
                ' objVal's limit depends on. Passing Nothing fails on Value.Length with a
                ' NullReferenceException instead of the application error.
                If Value.Length = objValue.Length Then
                    ' The caller's array becomes the buffer. Later writes the caller makes to it
                    ' show up here, while arrays handed out earlier by the getter stop tracking
                    ' this object.
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Access byte, returned and stored as is. Nothing else in this class reads it.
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
        ''' Same text conversion as objVal, applied to the default buffer. The two buffers are
        ''' separate arrays, so setting one leaves the other alone.
        ''' </summary>
        Public Property objDef() As String
            Get
                ' As with objVal, positions padded with zero come back as trailing NUL characters.
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                ' The limit is the default buffer's own length, counted in bytes after encoding.
                If Not pValue_length > objDefault.Length Then
                    ' Copies in place with zero fill, so an array obtained from objDefBytes stays
                    ' live across this setter.
                    For I = 0 To objDefault.Length - 1
                        If I < pValue_length Then
                            objDefault(I) = pByte(I)
                        Else
                            objDefault(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    ' Raised before the loop runs, so the stored default is unchanged on failure.
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw access to the default buffer, with the same sharing and exact-length rules as
        ''' objValBytes. Giving it the array returned by objValBytes makes value and default one
        ''' array, after which writing either changes both.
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
        ''' Checks only that objValue refers to an array. The contents are not examined, so a buffer
        ''' of all zero bytes still counts as valid, and objDefault and objAccess play no part.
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
    ''' A self-contained object with its own fields. The identifier is fixed at {13, 3}, access
    ''' starts at 0, the value buffer starts as six zero bytes and the default buffer starts with
    ''' the six bytes listed below.
    ''' </summary>
    Public Class PSSW0_2
        ''' <summary>
        ''' There is no setter, but objId returns this array itself, so a caller writing into the
        ''' result would change the identifier for this instance.
        ''' </summary>
        Private objectId() As Byte = {13, 3}
        ''' <summary>
        ''' Starts at 0, the Byte default, and changes only through objQlf.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' One encoder per instance, built with the default constructor. It writes no byte-order
        ''' mark and substitutes U+FFFD for invalid byte sequences instead of throwing, so objVal
        ''' can always decode whatever objValBytes stored.
        ''' </summary>
        Private utf8 As New UTF8Encoding
        ''' <summary>
        ''' Upper bound 5 gives six elements, indices 0 to 5, all zero at start. Six is the byte
        ''' limit objVal enforces and the exact length objValBytes demands.
        ''' </summary>
        Private objValue(5) As Byte
        ''' <summary>
        ''' 0&amp; is a Long literal converted to Byte, so access starts at 0.
        ''' </summary>
        Private objAccess As Byte = 0&
        ''' <summary>
        ''' Six bytes, the same length as objValue. objDefBytes accepts only six-byte arrays, so
        ''' this length holds for the object's lifetime.
        ''' </summary>
        Private objDefault() As Byte = {48, 48, 48, 48, 48, 48}

        ''' <summary>
        ''' Read-only as a property, though the array returned is the field itself (see objectId).
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        ''' <summary>
        ''' Stores whatever Byte the caller supplies. No other member here depends on it.
        ''' </summary>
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
        ''' Example: "12" encodes to two bytes, so the buffer holds those two bytes and then four
        ''' zeros. The getter then returns a six-character string ending in four NULs.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                ' "123456" fills all six bytes with no padding, while "1234567" is seven bytes and
                ' throws.
                If Not pValue_length > objValue.Length Then
                    ' The loop covers all six positions rather than just the input's, so bytes
                    ' left over from a longer earlier value are cleared. Writing "123456" and then
                    ' "9" leaves "9" plus five zeros, not "923456".
                    For I = 0 To objValue.Length - 1
                        If I < pValue_length Then
                            objValue(I) = pByte(I)
                        Else
                            objValue(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Shares the six-byte value buffer with callers. Reads and writes through objVal and
        ''' through this property act on the same array until this setter replaces it.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' A five- or seven-byte array is rejected, and only six-byte arrays pass.
                If Value.Length = objValue.Length Then
                    ' After this, objVal's setter writes into the array the caller supplied, so
                    ' the caller's copy changes too.
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stored without interpretation; it starts at 0 in this class.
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
        ''' Reads and writes the default buffer in text form. Initially the getter decodes the six
        ''' initial bytes of objDefault.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                ' Same six-byte limit as objVal, since both buffers have six elements here.
                If Not pValue_length > objDefault.Length Then
                    For I = 0 To objDefault.Length - 1
                        If I < pValue_length Then
                            objDefault(I) = pByte(I)
                        Else
                            objDefault(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Exact length six required. As with objValBytes, the supplied array is kept, not copied.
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
        ''' With objValue starting as a six-element array, the answer depends only on whether that
        ''' field still refers to an array.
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
    ''' Same layout and behaviour as PSSW0_2. The differences are the identifier {13, 4} and access
    ''' starting at 128 rather than 0.
    ''' </summary>
    Public Class PSSW0_3
        ''' <summary>
        ''' Second identifier byte 4. No two classes in this set share an identifier pair.
        ''' </summary>
        Private objectId() As Byte = {13, 4}
        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        Private objValue(5) As Byte
        ''' <summary>
        ''' Starting access 128, shared with PSSW1_0 and PSSW1_1. The other classes here start at 0.
        ''' </summary>
        Private objAccess As Byte = 128&
        Private objDefault() As Byte = {48, 48, 48, 48, 48, 48}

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
        ''' <summary>
        ''' The limit is counted in bytes: "ééé" is six UTF-8 bytes and fits, while "éééé" is eight
        ''' bytes and throws, even though it has fewer characters than "123456".
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                If Not pValue_length > objValue.Length Then
                    ' Every position is rewritten on each call, so the buffer never mixes old and
                    ' new bytes.
                    For I = 0 To objValue.Length - 1
                        If I < pValue_length Then
                            objValue(I) = pByte(I)
                        Else
                            objValue(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Another route to the same six bytes; no encoding is applied here, so any byte values
        ''' pass as long as there are six.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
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
        ''' Setting "" clears the default to six zero bytes. Reading it back then gives six NUL
        ''' characters rather than an empty string.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                If Not pValue_length > objDefault.Length Then
                    For I = 0 To objDefault.Length - 1
                        If I < pValue_length Then
                            objDefault(I) = pByte(I)
                        Else
                            objDefault(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Replacing the default array here does not change objValue; the two buffers are only
        ''' linked if a caller passes the same array to both setters.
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
        ''' True while objValue refers to an array, which this class sets up at construction.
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
    ''' Identifier {13, 5}, access starting at 0 and the common six-byte default. Every member
    ''' behaves as in PSSW0_2.
    ''' </summary>
    Public Class PSSW0_4
        Private objectId() As Byte = {13, 5}
        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        ''' <summary>
        ''' Six zero bytes at start, so objVal initially reads as six NUL characters.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = 0&
        Private objDefault() As Byte = {48, 48, 48, 48, 48, 48}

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
        ''' <summary>
        ''' Bytes that are not valid UTF-8, which only objValBytes can store, come back as U+FFFD.
        ''' For example, {255, 0, 0, 0, 0, 0} reads as U+FFFD followed by five NULs.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                ' A string whose encoding is longer than six bytes stops here, and nothing in
                ' objValue is altered.
                If Not pValue_length > objValue.Length Then
                    For I = 0 To objValue.Length - 1
                        If I < pValue_length Then
                            objValue(I) = pByte(I)
                        Else
                            objValue(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Only the length of a new array is checked, not its contents, so bytes that are not valid
        ''' UTF-8 are accepted and surface through objVal as replacement characters.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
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
        ''' Text form of the default buffer, limited to six encoded bytes like the value.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                If Not pValue_length > objDefault.Length Then
                    For I = 0 To objDefault.Length - 1
                        If I < pValue_length Then
                            objDefault(I) = pByte(I)
                        Else
                            objDefault(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' The returned array is live: writing into it changes what objDef returns.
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
        ''' Does not look at the default buffer, so the result is the same whatever objDefault
        ''' holds.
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
    ''' Identifier {13, 6}. The rest of the layout and defaults match PSSW0_4.
    ''' </summary>
    Public Class PSSW0_5
        Private objectId() As Byte = {13, 6}
        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        ''' <summary>
        ''' Fixed at six bytes; the string setter pads and the byte setter checks length, so no path
        ''' through this class changes its size.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = 0&
        Private objDefault() As Byte = {48, 48, 48, 48, 48, 48}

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
        ''' <summary>
        ''' Decoding includes the zero padding, so the string is always as many characters as the
        ''' bytes decode to, usually six for ASCII content.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                ' The comparison is on bytes: a two-byte character counts twice toward the six.
                If Not pValue_length > objValue.Length Then
                    For I = 0 To objValue.Length - 1
                        If I < pValue_length Then
                            objValue(I) = pByte(I)
                        Else
                            objValue(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Hands out the buffer itself; treat the result as shared, not as a snapshot.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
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
        ''' Default text, independent of objVal; resetting the value does not restore this, nor does
        ''' this restore the value.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                If Not pValue_length > objDefault.Length Then
                    For I = 0 To objDefault.Length - 1
                        If I < pValue_length Then
                            objDefault(I) = pByte(I)
                        Else
                            objDefault(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Replacing the default with a six-byte array of the caller's keeps that array as the live
        ''' default.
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
        ''' Answer depends on objValue alone.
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
    ''' Identifier {13, 7}, with the same access and default start values as PSSW0_4 and PSSW0_5.
    ''' </summary>
    Public Class PSSW0_6
        Private objectId() As Byte = {13, 7}
        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        ''' <summary>
        ''' Six zero bytes until the first write through objVal or objValBytes.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = 0&
        Private objDefault() As Byte = {48, 48, 48, 48, 48, 48}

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
        ''' <summary>
        ''' String in, fixed six bytes out. Shorter text is zero-padded, and longer text raises the
        ''' application exception.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                If Not pValue_length > objValue.Length Then
                    For I = 0 To objValue.Length - 1
                        If I < pValue_length Then
                            objValue(I) = pByte(I)
                        Else
                            objValue(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw six-byte value, returned and stored by reference.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal Value As Byte())
                ' Nothing here rejects a null array before Value.Length is read, so a null
                ' argument fails with NullReferenceException.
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
        ''' <summary>
        ''' Text form of the default, following the same padding and length rules as objVal.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                If Not pValue_length > objDefault.Length Then
                    For I = 0 To objDefault.Length - 1
                        If I < pValue_length Then
                            objDefault(I) = pByte(I)
                        Else
                            objDefault(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Default bytes as an array; length six is required on write.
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
        ''' Tests only for the presence of the value array.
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
    ''' Identifier {13, 8}. Fields start as in PSSW0_6.
    ''' </summary>
    Public Class PSSW0_7
        Private objectId() As Byte = {13, 8}
        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        ''' <summary>
        ''' Six-element value buffer, the size both value setters respect.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = 0&
        Private objDefault() As Byte = {48, 48, 48, 48, 48, 48}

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
        ''' <summary>
        ''' Same text conversion as the other classes. The trailing NULs from padding are part of
        ''' the returned string.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                ' "12345" fits with one byte of padding, and "123456" fits with none.
                If Not pValue_length > objValue.Length Then
                    For I = 0 To objValue.Length - 1
                        If I < pValue_length Then
                            objValue(I) = pByte(I)
                        Else
                            objValue(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Exposes the value buffer without copying; the setter keeps the caller's six-byte array.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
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
        ''' Default as text. The initial six bytes decode one character each.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                If Not pValue_length > objDefault.Length Then
                    For I = 0 To objDefault.Length - 1
                        If I < pValue_length Then
                            objDefault(I) = pByte(I)
                        Else
                            objDefault(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same exact-length rule as objValBytes, applied to objDefault.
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
        ''' No content check: any six bytes, including all zeros, are reported as valid.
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
    ''' Identifier {13, 9}, access 0 and the common default.
    ''' </summary>
    Public Class PSSW0_8
        Private objectId() As Byte = {13, 9}
        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        ''' <summary>
        ''' Six bytes, all zero at start.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = 0&
        Private objDefault() As Byte = {48, 48, 48, 48, 48, 48}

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
        ''' <summary>
        ''' Encode, check the byte count against six, then copy with zero fill. Reading back decodes
        ''' all six bytes.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                ' Fails when the encoded form exceeds six bytes, before anything is copied.
                If Not pValue_length > objValue.Length Then
                    For I = 0 To objValue.Length - 1
                        If I < pValue_length Then
                            objValue(I) = pByte(I)
                        Else
                            objValue(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gives callers the buffer itself, and the setter accepts only six-byte arrays.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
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
        ''' Shares no storage with objVal unless a caller links the arrays through the byte setters.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                If Not pValue_length > objDefault.Length Then
                    For I = 0 To objDefault.Length - 1
                        If I < pValue_length Then
                            objDefault(I) = pByte(I)
                        Else
                            objDefault(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Replacing the default array leaves earlier references to the old one detached from this
        ''' object.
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
        ''' Checks objValue for Nothing only.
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
    ''' Identifier {13, 10}. Otherwise identical to PSSW0_8.
    ''' </summary>
    Public Class PSSW0_9
        Private objectId() As Byte = {13, 10}
        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        ''' <summary>
        ''' Value buffer of six bytes, zero at start.
        ''' </summary>
        Private objValue(5) As Byte
        Private objAccess As Byte = 0&
        Private objDefault() As Byte = {48, 48, 48, 48, 48, 48}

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
        ''' <summary>
        ''' Byte-length limit of six; zero padding shows up on read as trailing NUL characters.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                ' With no other validation, any text of up to six encoded bytes is accepted.
                If Not pValue_length > objValue.Length Then
                    For I = 0 To objValue.Length - 1
                        If I < pValue_length Then
                            objValue(I) = pByte(I)
                        Else
                            objValue(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw value buffer, shared with the caller in both directions.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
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
        ''' Default text view, with the same rules as objVal.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                If Not pValue_length > objDefault.Length Then
                    For I = 0 To objDefault.Length - 1
                        If I < pValue_length Then
                            objDefault(I) = pByte(I)
                        Else
                            objDefault(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Six-byte default array, stored and returned by reference.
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
        ''' Returns True while the value array exists.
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
    ''' Identifier {13, 17}. Like PSSW0_3, access starts at 128, and it is the only class here whose
    ''' default buffer does not end in 48.
    ''' </summary>
    Public Class PSSW1_0
        ''' <summary>
        ''' Second byte 17, which breaks the run from 3 to 10 used by the classes above.
        ''' </summary>
        Private objectId() As Byte = {13, 17}
        Private objQualificator As Byte
        Private utf8 As New UTF8Encoding
        Private objValue(5) As Byte
        ''' <summary>
        ''' Starts at 128, the same as PSSW0_3 and PSSW1_1.
        ''' </summary>
        Private objAccess As Byte = 128&
        ''' <summary>
        ''' The last byte is 49 instead of 48, so objDef initially reads back different text from
        ''' the other classes' defaults, and objDefBytes returns these bytes until replaced.
        ''' </summary>
        Private objDefault() As Byte = {48, 48, 48, 48, 48, 49}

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
        ''' <summary>
        ''' Value handling matches the other classes: six bytes, zero-padded, decoded in full on
        ''' read.
        ''' </summary>
        Public Property objVal() As String
            Get
                Return utf8.GetString(objValue)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                ' Same six-byte limit; the larger initial default does not change the value
                ' buffer's size.
                If Not pValue_length > objValue.Length Then
                    For I = 0 To objValue.Length - 1
                        If I < pValue_length Then
                            objValue(I) = pByte(I)
                        Else
                            objValue(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns and accepts the six-byte value buffer by reference.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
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
        ''' Setting this overwrites all six bytes, including the final 49, so the initial default
        ''' cannot be recovered afterwards.
        ''' </summary>
        Public Property objDef() As String
            Get
                Return utf8.GetString(objDefault)
            End Get
            Set(ByVal Value As String)
                Dim pByte() As Byte
                Dim pValue_length As Integer
                Dim I As Integer
                pByte = utf8.GetBytes(Value)
                pValue_length = pByte.Length
                If Not pValue_length > objDefault.Length Then
                    For I = 0 To objDefault.Length - 1
                        If I < pValue_length Then
                            objDefault(I) = pByte(I)
                        Else
                            objDefault(I) = 0 ' Filling with NUL character
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Accepts a replacement default only at length six, and keeps the caller's array.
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
        ''' Unaffected by the different default; the test looks only at objValue.
        ''' </summary>
        Public Function validate() As Boolean
            If Not objValue Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

    Partial Public Class PSSW1_1
        ''' <summary>
        ''' Identifier {13, 18}, returned by objId as the array itself.
        ''' </summary>
        Private objectId() As Byte = {13, 18}
        ''' <summary>
        ''' Zero until objQlf stores a Byte.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Per-instance encoder created the same way as in the other classes.
        ''' </summary>
        Private utf8 As New UTF8Encoding
        ''' <summary>
        ''' Six-element value buffer, all zero at start.
        ''' </summary>
        Private objValue(5) As Byte
        ''' <summary>
        ''' Access starts at 128, matching PSSW0_3 and PSSW1_0.
        ''' </summary>
        Private objAccess As Byte = 128&
        ''' <summary>
        ''' Six bytes, matching the common default used by most classes above.
        ''' </summary>
        Private objDefault() As Byte = {48, 48, 48, 48, 48, 48}

        ''' <summary>
        ''' Exposes the identifier array itself, not a copy.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        ''' <summary>
        ''' Plain storage for the qualificator byte; any Byte value is kept as given.
        ''' </summary>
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

    End Class

#End Region

End Class
