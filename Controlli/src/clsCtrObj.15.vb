' Models a set of fixed-layout configuration objects, one nested class per object, which carry a
' two-byte identifier, a one-byte qualifier, a one-byte access code, and a current value and a
' default value, usually kept as byte arrays but as a single byte in S_STIS. Typed properties
' translate between numbers or text and the stored bytes: multi-byte numbers are written most
' significant byte first, and PIN text is written as zero-padded UTF-8 after a length byte. The
' objValBytes and objDefBytes properties swap whole arrays, but only at the exact stored length.
' Every setter checks its input before writing and throws ApplicationException with one of the
' CTR_error message constants, leaving the stored bytes as they were on failure. The validate
' functions inspect the current value whether it arrived through typed or raw writes; instances
' share no state and need no call order, though typed setters that fill only part of an array
' leave the other bytes untouched.
Imports System.Text

Partial Public Class clsCtrObj

    Partial Public Class KEY_2
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza ) 
        'Object ChiaveDiCifraAES # default: 0D51 qlf 2

#Region "Proprietà dell'oggetto"

        'Valore
        Public Property objValBytes() As Byte()
            Get
                ' Returns the stored array itself, not a copy, so a caller that changes its
                ' elements changes this object's value directly.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Only an array of exactly the current length is accepted, which keeps the
                ' object's fixed size; passing Nothing fails on value.Length with a
                ' NullReferenceException before the comparison.
                If value.Length = objValue.Length Then
                    ' The caller's array is stored by reference, so later edits the caller makes
                    ' to that array also alter this value.
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                ' The test spans the full Byte range 0 to 255, so any access code a Byte can carry
                ' is stored.
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito
        Public Property objDefBytes() As Byte()
            Get
                ' Returns the live default array rather than a copy.
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                ' Same length rule as the value: the replacement default must have as many
                ' elements as the current default.
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean
            ' Reports only whether a value array is present; its contents are not inspected.
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Holds an 8-byte value and an 8-byte default with a qualifier that may take any byte, and
    ''' validates only that a value array exists.
    ''' </summary>
    Public Class KEY_3
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza )
        'Object ChiaveDiCifraTRIPLE-DES # default: 0D54 qlf 3
        Private objectId() As Byte = {&HD, &H54}

        ''' <summary>
        ''' Starts at 0 as a Byte field default; any of 0 to 255 may be set through objQlf.
        ''' </summary>
        Private objQualificator As Byte '00 byte

        ''' <summary>
        ''' VB array bounds are inclusive, so (7) declares indexes 0 to 7, eight bytes, all starting
        ''' at zero.
        ''' </summary>
        Private objValue(7) As Byte '8 byte

        ''' <summary>
        ''' Starts at 0 and is read and replaced whole through objAcc.
        ''' </summary>
        Private objAccess As Byte = 0 '2 byte

        ''' <summary>
        ''' Eight zero bytes until replaced through objDefBytes, whose length rule keeps it at
        ''' eight.
        ''' </summary>
        Private objDefault(7) As Byte '8 byte

#Region "Proprietà dell'oggetto"
        'identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                ' Returns the identifier array itself, so changing its elements changes the
                ' identifier this instance reports.
                Return objectId
            End Get
        End Property

        'Qualificatore
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' The 0 to 255 test covers the full Byte range, so this object takes any
                ' qualifier, unlike the classes below that cap it at 6.
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore
        Public Property objValBytes() As Byte()
            Get
                ' Hands back the live 8-byte array rather than a copy.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Eight bytes exactly; a shorter or longer key array is rejected and the old key
                ' stays.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                ' Accepts the full Byte range.
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito
        Public Property objDefBytes() As Byte()
            Get
                ' Live 8-byte default array.
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                ' The replacement default must be 8 bytes, the length set by the field
                ' declaration.
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean
            ' True whenever a value array is held, even if its bytes are all zero.
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Same layout and rules as KEY_3, with an 8-byte value and default, any qualifier and
    ''' presence-only validation; only the identifier bytes differ.
    ''' </summary>
    Public Class KEY_4
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza )
        'Object ChiaveDiCifraPER-L'INVIO-DELLE-TRANSAZIONI # default: 0D55 qlf 4
        Private objectId() As Byte = {&HD, &H55}

        ''' <summary>
        ''' Zero until set; objQlf accepts any byte.
        ''' </summary>
        Private objQualificator As Byte '00 byte

        ''' <summary>
        ''' Eight zeroed bytes; objValBytes keeps this length.
        ''' </summary>
        Private objValue(7) As Byte '8 byte

        Private objAccess As Byte = 0 '2 byte

        ''' <summary>
        ''' Eight zeroed bytes until replaced whole.
        ''' </summary>
        Private objDefault(7) As Byte '8 byte

#Region "Proprietà dell'oggetto"
        'identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                ' Live reference to the identifier bytes.
                Return objectId
            End Get
        End Property

        'Qualificatore
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Full Byte range accepted.
                If value >= 0 And value < 256 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore
        Public Property objValBytes() As Byte()
            Get
                ' Returns the 8-byte array by reference.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Length must equal 8; on mismatch nothing is changed and ApplicationException is
                ' raised.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito
        Public Property objDefBytes() As Byte()
            Get
                ' Returns the 8-byte default by reference.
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
#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean
            ' Checks presence only.
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Stores a 4-byte number most significant byte first and offers it both as an Integer (objVal,
    ''' objDef) and as raw bytes; validate reads the four bytes back as an unsigned number.
    ''' </summary>
    Public Class MAC
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza )
        'Object MAC # default: 0D61 qlf 0
        Private objectId() As Byte = {&HD, &H61}

        ''' <summary>
        ''' Defaults to 0, but objQlf accepts the full Byte range.
        ''' </summary>
        Private objQualificator As Byte = 0 '00 byte

        ''' <summary>
        ''' Index 0 holds the most significant byte of the number and index 3 the least significant.
        ''' </summary>
        Private objValue(3) As Byte 'stringa di 4 byte

        ''' <summary>
        ''' Initial access code 16, replaceable through objAcc.
        ''' </summary>
        Private objAccess As Byte = 16 'ReadOnly 2 byte

        ''' <summary>
        ''' Same byte order as the value: index 0 is most significant.
        ''' </summary>
        Private objDefault(3) As Byte 'stringa di 4 byte

#Region "Proprietà dell'oggetto"
        'identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Full Byte range accepted.
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore
        Public Property objVal() As Integer
            Get
                ' Builds a reversed copy of the stored bytes because BitConverter reads in the
                ' machine's byte order, which is little-endian on the usual .NET platforms.
                Dim b(3) As Byte
                b(3) = objValue(0)
                b(2) = objValue(1)
                b(1) = objValue(2)
                b(0) = objValue(3)
                ' Example: stored bytes 00 00 01 2C reverse to 2C 01 00 00, which ToInt32 reads as
                ' 300; a stored first byte of 128 or more, as can arrive through objValBytes,
                ' reads back as a negative Integer.
                Dim c As Integer = BitConverter.ToInt32(b, 0)

                Return c
            End Get
            Set(ByVal value As Integer)
                ' With an Integer argument this accepts 0 to Int32.MaxValue; negative numbers fail
                ' the lower bound.
                If value >= 0 And value < 4294967296.0 Then

                    ' On a little-endian machine GetBytes returns the four bytes least significant
                    ' first, hence the reversed copy below.
                    Dim Value_Mac As Byte() = BitConverter.GetBytes(value)

                    ' Example: 300 gives 2C 01 00 00 from GetBytes and is stored as 00 00 01 2C.
                    objValue(0) = Value_Mac(3)
                    objValue(1) = Value_Mac(2)
                    objValue(2) = Value_Mac(1)
                    objValue(3) = Value_Mac(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If

            End Set
        End Property

        'Valore
        Public Property objValBytes() As Byte()
            Get
                ' Live reference to the four value bytes.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito
        Public Property objDef() As Integer
            Get
                ' Same reversal as objVal, applied to the default bytes.
                Dim b(3) As Byte
                b(3) = objDefault(0)
                b(2) = objDefault(1)
                b(1) = objDefault(2)
                b(0) = objDefault(3)
                ' Example: default bytes 00 01 00 00 become 00 00 01 00 and read as 65536.
                Dim c As Integer = BitConverter.ToInt32(b, 0)

                Return c
            End Get
            Set(ByVal value As Integer)
                ' Same limits as objVal: 0 to Int32.MaxValue.
                If value >= 0 And value < 4294967296.0 Then

                    ' Written back most significant byte first into objDefault, matching the
                    ' getter above.
                    Dim Value_Mac As Byte() = BitConverter.GetBytes(value)

                    objDefault(0) = Value_Mac(3)
                    objDefault(1) = Value_Mac(2)
                    objDefault(2) = Value_Mac(1)
                    objDefault(3) = Value_Mac(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If

            End Set
        End Property

        ''' <summary>
        ''' Raw access to the 4-byte default; a replacement must also be 4 bytes.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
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
#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean
            ' Rebuilds the little-endian form of the value exactly as objVal does.
            Dim b(3) As Byte
            b(3) = objValue(0)
            b(2) = objValue(1)
            b(1) = objValue(2)
            b(0) = objValue(3)
            ' Read as unsigned, giving 0 to 4294967295, then widened to Double for the comparison
            ' below.
            Dim c As Double = BitConverter.ToUInt32(b, 0)

            ' The bounds are compared in floating point, and VB's And evaluates both comparisons.
            If c >= 0 And c <= 4294967296.0 Then
                Return True
            Else
                Return False
            End If
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Holds a 16-byte value and default with access code 15 and any qualifier; validate checks
    ''' only that a value array exists.
    ''' </summary>
    Public Class PUK_C
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza )
        'Object CODICE-SBLOCCO-PIN-Commerciante # default: 0D62 qlf 0
        Private objectId() As Byte = {&HD, &H62}

        Private objQualificator As Byte = 0 '00 byte

        ''' <summary>
        ''' Sixteen bytes, indexes 0 to 15, zero-filled at start.
        ''' </summary>
        Private objValue(15) As Byte 'stringa di 16 byte

        Private objAccess As Byte = 15 'ReadOnly 2 byte

        ''' <summary>
        ''' Sixteen zero bytes until replaced whole through objDefBytes.
        ''' </summary>
        Private objDefault(15) As Byte 'stringa di 16 byte

#Region "Proprietà dell'oggetto"
        'identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                ' Returns the identifier array by reference.
                Return objectId
            End Get
        End Property

        'Qualificatore
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' The replacement must be 16 bytes long; on mismatch the old bytes stay.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito
        Public Property objDefBytes() As Byte()
            Get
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
#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean
            ' Presence check only; all-zero content still counts as valid.
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Same shape and rules as PUK_C, with its own identifier bytes.
    ''' </summary>
    Public Class PUK_S
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza )
        'Object CODICE-SBLOCCO-PIN-Stanziale # default: 0D63 qlf 0
        Private objectId() As Byte = {&HD, &H63}

        Private objQualificator As Byte = 0 '00 byte

        ''' <summary>
        ''' Sixteen zero bytes at start, kept at that length by objValBytes.
        ''' </summary>
        Private objValue(15) As Byte 'stringa di 16 byte

        Private objAccess As Byte = 15 'ReadOnly 2 byte

        Private objDefault(15) As Byte 'stringa di 16 byte

#Region "Proprietà dell'oggetto"
        'identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Exactly 16 bytes, or ApplicationException is raised.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito
        Public Property objDefBytes() As Byte()
            Get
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
#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean
            ' True as long as a value array is held.
            If objValue IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Keeps a 7-byte record in which byte 0 is a PIN length code limited to 1 to 4 and bytes 1 to
    ''' 6 hold the PIN text in UTF-8, zero-padded. Typed properties edit the two parts separately,
    ''' so the length byte is never derived from the text, and validate looks only at the length
    ''' byte.
    ''' </summary>
    Public Class PIN
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza )
        'Object PIN # default: 0D71 qlf 0
        Private objectId() As Byte = {&HD, &H71}

        ''' <summary>
        ''' Zero until set; objQlf accepts any byte.
        ''' </summary>
        Private objQualificator As Byte '00 byte

#Region "utf8 encoder"
        ''' <summary>
        ''' One encoder per instance, used to turn PIN text into bytes and back.
        ''' </summary>
        Private utf8 As New System.Text.UTF8Encoding
#End Region

        ''' <summary>
        ''' Seven zero bytes at start, so the length byte is 0 and validate returns False until
        ''' objValDCE or objValBytes sets it.
        ''' </summary>
        Private objValue(6) As Byte 'stringa di 7 byte
        '1° stringa di 1 byte; = LENGTHPIN (LENGTHPIN = DIMENSIONE CODICE PERSONALE de95)
        '2°-3°-4°-5°-6°-7° stringa di 6 byte; = VALOREPIN (Se VALOREPIN < 6 settare gli ultimi bytes al carattere nullo 00)


        Private objAccess As Byte = 15 'ReadOnly 2 byte

        ''' <summary>
        ''' A length byte of 1 followed by one PIN byte and five zero padding bytes.
        ''' </summary>
        Private objDefault() As Byte = {&H1, &H30, 0, 0, 0, 0, 0} 'stringa di 7 byte
        '1° stringa di 1 byte; = La DIMENSIONE CODICE PERSONALE de95
        '2°-3°-4°-5°-6°-7° stringa di 6 byte; = VALOREPIN (Se VALOREPIN < 6 settare gli ultimi bytes al carattere nullo 00)

#Region "Proprietà dell'oggetto"
        'identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                ' Identifier array by reference.
                Return objectId
            End Get
        End Property

        'Qualificatore
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore ( LENGTH PIN )
        Public Property objValDCE() As Byte
            Get
                ' Returns only the length byte; the PIN bytes are read through objValPIN.
                Return objValue(0)
            End Get
            Set(ByVal value As Byte)
                ' Length codes 1 to 4 are accepted; 0 and anything from 5 up are rejected.
                If value >= 1 And value <= 4 Then
                    objValue(0) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Pin
        Public Property objValPIN() As String
            Get
                ' Decodes bytes 1 to 6 only. The length byte and the trailing zero padding are
                ' left out of the result.
                Return utf8.GetString(objValue, 1, objValue.Length - 1).TrimEnd(ChrW(0))
            End Get
            Set(ByVal value As String)
                ' UTF-8 may use more than one byte per character, so the limit below applies to
                ' encoded bytes, not characters; passing Nothing makes GetBytes throw
                ' ArgumentNullException.
                Dim c As Byte() = utf8.GetBytes(value)
                ' At most 6 encoded bytes fit after the length byte (7 - 1).
                If Not c.Length > objValue.Length - 1 Then
                    Dim a As Integer = 0
                    ' Walks all 6 PIN slots, so bytes left over from a longer earlier PIN are
                    ' overwritten.
                    For a = 0 To objValue.Length - 2
                        ' Example: "1234" encodes to 4 bytes that fill slots 1 to 4, slots 5 and 6
                        ' get 0, and the length byte is left untouched.
                        If a < c.Length Then
                            objValue(a + 1) = c(a)
                        Else
                            ' Zero padding lets the getter cut the tail with TrimEnd.
                            objValue(a + 1) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore
        Public Property objValBytes() As Byte()
            Get
                ' Returns all 7 bytes by reference, length byte included.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito ( LENGTHPIN )
        Public Property objDefDCE() As Byte
            Get
                ' Length byte of the default record.
                Return objDefault(0)
            End Get
            Set(ByVal value As Byte)
                ' Same 1 to 4 limit as objValDCE.
                If value >= 1 And value <= 4 Then
                    objDefault(0) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Pin Default
        Public Property objDefPIN() As String
            Get
                ' Decodes default bytes 1 to 6, skipping the length byte, and removes the trailing
                ' zero padding.
                Return utf8.GetString(objDefault, 1, objDefault.Length - 1).TrimEnd(ChrW(0))
            End Get
            Set(ByVal value As String)
                ' The encoded length governs the limit, not the character count.
                Dim c As Byte() = utf8.GetBytes(value)
                If Not c.Length > objDefault.Length - 1 Then
                    Dim a As Integer = 1
                    ' This loop runs over array indexes 1 to 6 and reads c at a - 1, the same
                    ' mapping that objValPIN makes with a + 1.
                    For a = 1 To objDefault.Length - 1
                        ' Slots past the encoded text are zeroed, and byte 0 is never touched, so
                        ' objDefDCE must be set separately when the PIN length changes.
                        If a - 1 < c.Length Then
                            objDefault(a) = c(a - 1)
                        Else
                            objDefault(a) = 0
                        End If
                    Next
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raw 7-byte default, length byte included; a replacement must be 7 bytes.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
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
#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean
            ' Only the length byte is checked; the PIN bytes are not compared with it.
            If objValue(0) >= 1 And objValue(0) <= 4 Then
                Return True
            Else
                Return False
            End If
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Holds a 5-byte record with a monthly count in byte 0 capped at 80, a daily count in byte 1,
    ''' and a 24-bit number in bytes 2 to 4 stored most significant first. The qualifier is limited
    ''' to 0 to 6, and validate checks the monthly byte, then scales the 24-bit number by a power of
    ''' ten taken from the qualifier.
    ''' </summary>
    Public Class PTXS_DATI_TLG
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza )
        'Parametri-Trasmissione-XSwitch-Dati-Telegramma # default: 0E01 qlf 0-6
        Private objectId() As Byte = {&HE, &H1}

        Private objQualificator As Byte '00 byte

        ''' <summary>
        ''' Five zero bytes, indexes 0 to 4.
        ''' </summary>
        Private objValue(4) As Byte 'stringa di 5 byte

        Private objAccess As Byte = 15 'invisibile 2 byte

        ''' <summary>
        ''' Monthly count 0, daily count 1, and the 24-bit field at its maximum of 16777215.
        ''' </summary>
        Private objDefault() As Byte = {&H0, &H1, &HFF, &HFF, &HFF} 'stringa di 5 byte

#Region "Proprietà dell'oggetto"
        'identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore (da 00-06)
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Qualifier restricted to 0 to 6.
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore ( TRANSACTION PER MONTH )
        Public Property objValP_month() As Integer
            Get
                ' Widened from Byte to Integer, so the result is 0 to 255.
                Return objValue(0)
            End Get
            Set(ByVal value As Integer)
                ' The range is checked before the implicit narrowing to Byte on the next line, so
                ' that conversion cannot overflow.
                If value >= 0 And value <= 80 Then
                    objValue(0) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore ( TRANSACTION PER DAY )
        Public Property objValP_day() As Integer
            Get
                ' Daily count, one byte widened to Integer.
                Return objValue(1)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objValue(1) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore ( TRANSACTION PER SECOND )
        Public Property objValSec() As Integer
            Get
                ' Rebuilds a 4-byte little-endian buffer from the three stored bytes; b(3) stays
                ' 0, so the result is 0 to 16777215 and never negative.
                Dim b(3) As Byte
                b(2) = objValue(2)
                b(1) = objValue(3)
                b(0) = objValue(4)
                ' Example: stored bytes 00 03 E8 are placed as E8 03 00 00 and read as 1000.
                Dim c As Integer = BitConverter.ToInt32(b, 0)
                Return c
            End Get
            Set(ByVal value As Integer)
                ' 16777216 is 2 to the 24th, the first value that no longer fits in three bytes.
                If value >= 0 And value < 16777216.0 Then
                    ' On a little-endian machine GetBytes gives the least significant byte first;
                    ' a(3) is 0 after the range check and is dropped.
                    Dim a As Byte() = BitConverter.GetBytes(value)
                    ' Example: 1000 gives E8 03 00 00 and is stored as 00 03 E8.
                    objValue(2) = a(2)
                    objValue(3) = a(1)
                    objValue(4) = a(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito ( MAX TRANSACTION PER MONTH )
        Public Property objDefP_month() As Integer
            Get
                ' Default monthly count from default byte 0.
                Return objDefault(0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value <= 80 Then
                    objDefault(0) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito ( MAX TRANSACTION PER DAY )
        Public Property objDefP_day() As Integer
            Get
                Return objDefault(1)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    ' The range check comes before the narrowing to Byte.
                    objDefault(1) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito ( MAX TRANSACTION PER SECOND )
        Public Property objDefSec() As Integer
            Get
                ' Same three-byte reconstruction as objValSec, applied to the default bytes.
                Dim b(3) As Byte
                b(2) = objDefault(2)
                b(1) = objDefault(3)
                b(0) = objDefault(4)
                Dim c As Integer = BitConverter.ToInt32(b, 0)
                Return c
            End Get
            Set(ByVal value As Integer)
                ' Default 24-bit field: 0 to 16777215.
                If value >= 0 And value < 16777216.0 Then
                    Dim a As Byte() = BitConverter.GetBytes(value)
                    objDefault(2) = a(2)
                    objDefault(3) = a(1)
                    objDefault(4) = a(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito
        Public Property objDefBytes() As Byte()
            Get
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
#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean
            ' The monthly byte must not exceed 80; the >= 0 half holds for any byte.
            If objValue(0) >= 0 And objValue(0) <= 80 Then
                Dim b(3) As Byte
                b(2) = objValue(2)
                b(1) = objValue(3)
                b(0) = objValue(4)
                ' Bytes 2 to 4 form the same 24-bit number that objValSec returns.
                Dim c As Double = BitConverter.ToInt32(b, 0)
                ' The qualifier's low three bits select the divisor; example: qualifier 2 with a
                ' stored 1000 gives 1000 / 100 = 10.
                Dim f As Double = c / Math.Pow(10, objQualificator And 7)

                ' A non-negative result is required; a monthly byte above 80 skips straight to
                ' False below.
                If f >= 0 Then
                    Return True
                End If
            End If

            Return False
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Same record layout as PTXS_DATI_TLG, except that byte 0 is a 0/1 flag instead of a monthly
    ''' count and validate requires that flag in place of the monthly cap.
    ''' </summary>
    Public Class PTXS_SMS
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza )
        'Parametri-Trasmissione-XSwitch-SMS # default: 0E02 qlf 0-6
        Private objectId() As Byte = {&HE, &H2}

        Private objQualificator As Byte '00 byte

        ''' <summary>
        ''' Five zeroed bytes: the flag, the daily count, then three bytes of a 24-bit number.
        ''' </summary>
        Private objValue(4) As Byte 'stringa di 5 byte

        Private objAccess As Byte = 15 'invisibile 2 byte

        ''' <summary>
        ''' Flag 0, daily count 1, and the 24-bit field at 16777215.
        ''' </summary>
        Private objDefault() As Byte = {&H0, &H1, &HFF, &HFF, &HFF} 'stringa di 5 byte

#Region "Proprietà dell'oggetto"
        'identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore (da 00-06)
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore ( F-byte Si-No )
        Public Property objValAbil() As Integer
            Get
                ' Flag byte widened to Integer.
                Return objValue(0)
            End Get
            Set(ByVal value As Integer)
                ' Only 0 or 1 is accepted.
                If value >= 0 And value <= 1 Then
                    objValue(0) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore ( TRANSACTION PER DAY )
        Public Property objValP_day() As Integer
            Get
                Return objValue(1)
            End Get
            Set(ByVal value As Integer)
                ' The daily count must fit in one byte.
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objValue(1) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore ( TRANSACTION PER SECOND )
        Public Property objValSec() As Integer
            Get
                ' b(3) remains zero, so the three bytes read as a non-negative number up to
                ' 16777215.
                Dim b(3) As Byte
                b(2) = objValue(2)
                b(1) = objValue(3)
                b(0) = objValue(4)
                Dim c As Integer = BitConverter.ToInt32(b, 0)
                Return c
            End Get
            Set(ByVal value As Integer)
                ' The upper limit is 2 to the 24th, the capacity of three bytes.
                If value >= 0 And value < 16777216.0 Then
                    Dim a As Byte() = BitConverter.GetBytes(value)
                    objValue(2) = a(2)
                    objValue(3) = a(1)
                    objValue(4) = a(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Exactly 5 bytes are required.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito ( F-byte Si-No )
        Public Property objDefAbil() As Integer
            Get
                Return objDefault(0)
            End Get
            Set(ByVal value As Integer)
                ' Same 0 or 1 limit as the current flag.
                If value >= 0 And value <= 1 Then
                    objDefault(0) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito ( MAX TRANSACTION PER DAY )
        Public Property objDefP_day() As Integer
            Get
                Return objDefault(1)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objDefault(1) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito ( MAX TRANSACTION PER SECOND )
        Public Property objDefSec() As Integer
            Get
                ' b(3) is left zero, so the default reads as 0 to 16777215; the declared default
                ' bytes FF FF FF give 16777215.
                Dim b(3) As Byte
                b(2) = objDefault(2)
                b(1) = objDefault(3)
                b(0) = objDefault(4)
                Dim c As Integer = BitConverter.ToInt32(b, 0)
                Return c
            End Get
            Set(ByVal value As Integer)
                ' Rejects anything that would need a fourth byte.
                If value >= 0 And value < 16777216.0 Then
                    Dim a As Byte() = BitConverter.GetBytes(value)
                    objDefault(2) = a(2)
                    objDefault(3) = a(1)
                    objDefault(4) = a(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito
        Public Property objDefBytes() As Byte()
            Get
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
#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean
            ' The flag byte must be 0 or 1 before the numeric part is examined.
            If objValue(0) >= 0 And objValue(0) <= 1 Then
                Dim b(3) As Byte
                b(2) = objValue(2)
                b(1) = objValue(3)
                b(0) = objValue(4)
                ' Same most-significant-first reading of bytes 2 to 4 as objValSec.
                Dim c As Double = BitConverter.ToInt32(b, 0)
                ' The divisor is 10 raised to the qualifier's low three bits; for example,
                ' qualifier 3 turns 5000 into 5.
                Dim f As Double = c / Math.Pow(10, objQualificator And 7)

                If f >= 0 Then
                    Return True
                End If
            End If

            Return False
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Holds a method code and a retry count in a 2-byte value, with a 3-byte default whose first
    ''' two bytes mirror them; validate uses narrower limits than the setters.
    ''' </summary>
    Public Class S_STCD_TLG
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza )
        'Set-Transmission-Control-Data-Telegram # default: 0E11 qlf 0-6
        Private objectId() As Byte = {&HE, &H11}

        Private objQualificator As Byte '00 byte

        ''' <summary>
        ''' Two bytes: the method at index 0 and the retry count at index 1.
        ''' </summary>
        Private objValue(1) As Byte 'stringa di 2 byte

        Private objAccess As Byte = 15 'invisibile 2 byte

        ''' <summary>
        ''' Three bytes, one more than the value; objDefMethod and objDefRetry use only the first
        ''' two, and objDefBytes keeps the length at three.
        ''' </summary>
        Private objDefault(2) As Byte 'stringa di 3 byte

#Region "Proprietà dell'oggetto"
        'identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore (da 00-06)
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore di Method
        Public Property objValMethod() As Integer
            Get
                ' Method byte widened to Integer.
                Return objValue(0)
            End Get
            Set(ByVal value As Integer)
                ' The setter accepts method codes 0 to 3.
                If value >= 0 And value <= 3 Then
                    objValue(0) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore ( RETRY )
        Public Property objValRetry() As Integer
            Get
                Return objValue(1)
            End Get
            Set(ByVal value As Integer)
                ' Retry count limited to 0 to 10.
                If value >= 0 And value <= 10 Then
                    objValue(1) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Valore
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito
        Public Property objDefMethod() As Integer
            Get
                ' Method byte of the default.
                Return objDefault(0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value <= 3 Then
                    objDefault(0) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Retry count of the default at index 1, with the same 0 to 10 limit as the value.
        ''' </summary>
        Public Property objDefRetry() As Integer
            Get
                Return objDefault(1)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value <= 10 Then
                    objDefault(1) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raw default access; a replacement must be 3 bytes, not the 2 used by objValBytes.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                ' The length comparison is against the 3-byte default.
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean

            ' validate allows method 0 or 1 only and retry 1 to 10, so a method of 2 or 3, or a
            ' retry of 0, accepted by the setters still returns False here.
            If objValue(0) >= 0 And objValue(0) <= 1 And objValue(1) >= 1 And objValue(1) <= 10 Then

                Return True
            End If

            Return False
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Holds a single byte limited to 0 to 7 for both value and default, with no byte-array
    ''' accessors; validate repeats the setter's range check.
    ''' </summary>
    Public Class S_STIS
        'Impostazioni predefinite dell'oggetto ( esiste solo un istanza )
        'Set-Transmission-Interface-State # default: 0E12 qlf 0-6
        Private objectId() As Byte = {&HE, &H12}

        Private objQualificator As Byte '00 byte

        ''' <summary>
        ''' A single byte rather than an array; it starts at 0.
        ''' </summary>
        Private objValue As Byte '1 byte

        Private objAccess As Byte = 15 'invisibile 2 byte

        ''' <summary>
        ''' Default state 0.
        ''' </summary>
        Private objDefault As Byte = 0 '1 byte

#Region "Proprietà dell'oggetto"
        'identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        'Qualificatore (da 00-6)
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        'Valore
        Public Property objVal() As Integer
            Get
                ' Widened to Integer.
                Return objValue
            End Get
            Set(ByVal value As Integer)
                ' 0 to 7 is every value that three bits can hold.
                If value >= 0 And value <= 7 Then 'intervallo = da 0-7 in base 2
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        'Accessi
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < Byte.MaxValue + 1 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        'Valore predefinito
        Public Property objDef() As Integer
            Get
                Return objDefault
            End Get
            Set(ByVal value As Integer)
                ' Same three-bit range as objVal.
                If value >= 0 And value <= 7 Then 'intervallo = da 0-7 in base 2
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

#End Region

#Region "Metodi-funzioni dell'oggetto"
        'VERIFICA VALORE DELL'OGGETTO
        Public Overloads Function validate() As Boolean
            ' Same limits as the setter, so a value written through objVal passes.
            If objValue >= 0 And objValue <= 7 Then
                Return True
            Else
                Return False
            End If
        End Function
#End Region


    End Class


    Partial Public Class Ntlf_S_1
        'Impostazioni predefinite dell'oggetto ( PRIMO NUMERO TELEFONICO ) # default: 0E21 qlf 0-6
        Private objectId() As Byte = {&HE, &H21}
        ''' <summary>
        ''' Zero until set; objQlf limits it to 0 to 6.
        ''' </summary>
        Private objQualificator As Byte '00 byte

        'stringa di 21 bytes
        'B0: Value Type = vedi tabella 5.2-1
        '    B0=0        -> short numbers or Email address             (FUTURE USE)
        '       Esempio     Tel: "0123456789"; email = indirizzo preceduto da 0;
        '    B0=1        -> international numbers (ITU-T recommendation M:20) (FUTURE USE)
        '       Esempio     Max(c=3)=+123456789
        '    B0=146, 147 -> See Real Life Event Click-to-dial / SMS back SIA reference [12] (FUTURE USE)
        '    B0=255      -> empty string
        '    B0=1... 9, 128...254 -> reserved for future extensions
        '       this "one Byte long" coding scheme allows implementations of up to 246 future extensions (FUTURE USE)

        'B1-B20 = Phone number = vedi tabella 5.2-2
        '     Valori ammessi:
        '     0 - 9      = digits of 0 to 9                 (B0=0 or = 1) 
        '     A - Z      = digits of A to Z                 (B0=0 or = 1) 
        '     a – z      = digits of a to z                 (B0=0 or = 1) 
        '     < + >      = marks the beginning of phone number with international intra cell (B0=1) 
        '     < * >      = is used as "blank" digit          (B0=1)     
        '     < _ >      = is used to structure the number     (B1=0 or = 1) 

        Dim utf8 As New System.Text.UTF8Encoding

        ''' <summary>
        ''' 21 bytes: index 0 is the value type and indexes 1 to 20 hold the number characters
        ''' described above.
        ''' </summary>
        Private objValue(20) As Byte 'stringa di 21 bytes
        Private objAccess As Byte = 15
        ''' <summary>
        ''' Same 21-byte layout as the value, zero-filled.
        ''' </summary>
        Private objDefault(20) As Byte

#Region "Proprietà dell'oggetto"
        'Identificatore
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property

        ' Qualificatore
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ' Valore
        Public Property objValType() As Byte
            Get
                ' Returns only the type byte at index 0.
                Return objValue(0)
            End Get
            Set(ByVal value As Byte)
                ' And binds tighter than Or, so the accepted types are 0 to 9, 128 to 254, and 255,
                ' listed above as the empty string.
                If value >= 0 And value <= 9 Or value >= 128 And value <= 254 Or value = 255 Then
                    ' Writes only the type byte; number bytes 1 to 20 are unchanged.
                    objValue(0) = value
                Else
                    ' Types 10 to 127 end here and raise the qualifier error message constant,
                    ' even though the rejected input is the value type.
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
#End Region

    End Class

End Class
