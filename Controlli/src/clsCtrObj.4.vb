' Models fixed-size measurement objects, each held as a few raw fields: a two-byte identifier, a
' one-byte qualifier, an access byte, and a value and a default stored most significant byte
' first. The Integer properties turn the stored bytes into numbers and back, reversing the byte
' order around BitConverter. The *Bytes properties hand out the raw arrays or swap them in for
' direct transfer. validate reads the value bytes as unsigned, divides by ten to the power of the
' qualifier and checks the result against a fixed ceiling: 999999999 for the four-byte Tot
' classes, 300 for the three-byte P. The qualifier should be set before validate is relied on,
' since the same raw bytes can pass or fail depending on it.
Partial Public Class clsCtrObj

#Region "Control"
    ''' <summary>
    ''' Struttura del TOTALIZER, Volume mensile misurato 
    ''' </summary>
    Partial Public Class Tot_Vme_pf_f2

        ''' <summary>
        ''' The qualifier is the decimal scale that validate applies to the raw value. Reading it
        ''' returns the stored byte unchanged.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                Return objQualificator

            End Get
            Set(ByVal value As Byte)
                ' A Byte is never negative, so only the upper test matters and 0 to 6 are
                ' accepted. For 7 or more the exception is raised before assignment, so the
                ' previous qualifier stays in place.
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objVal() As Integer
            Get
                ' objValue(0) holds the most significant byte, so the four bytes are copied in
                ' reverse before BitConverter.ToInt32, which reads in machine order (little-endian
                ' on usual hardware). Example: stored {0, 1, &H86, &HA0} becomes temp {&HA0, &H86,
                ' 1, 0}, which reads as &H000186A0 = 100000.
                Dim temp(0 To 3) As Byte
                temp(3) = objValue(0)
                temp(2) = objValue(1)
                temp(1) = objValue(2)
                temp(0) = objValue(3)
                ' ToInt32 is signed, so stored bytes whose first byte is &H80 or more come back as
                ' a negative Integer, while validate reads the same bytes with ToUInt32.
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' An Integer can't reach 4294967296, so in practice only negative arguments throw
                ' and the accepted range is 0 to 2147483647. The check runs before any byte is
                ' written, so a rejected value leaves the stored bytes untouched.
                If value >= 0 And value < 4294967296 Then
                    ' GetBytes returns machine order, and copying temp(3) into objValue(0) stores
                    ' the number most significant byte first. Example: 16909060 (&H01020304) gives
                    ' temp {4, 3, 2, 1} and objValue {1, 2, 3, 4}.
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objValue(0) = temp(3)
                    objValue(1) = temp(2)
                    objValue(2) = temp(1)
                    objValue(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto valore per operazione diretta
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                ' Returns the field array itself, so a caller that edits its elements changes
                ' objVal and the outcome of validate as well.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Only the length is compared, and a matching array is kept by reference rather
                ' than copied, so later edits by the caller show through here. Passing Nothing
                ' fails on .Length with a NullReferenceException, not the ApplicationException.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If

            End Set
        End Property


        ''' <summary>
        ''' Every Byte value passes the range test, so this setter accepts any argument of its type
        ''' and replaces the access byte outright.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objDef() As Integer
            Get
                ' Decodes the default bytes exactly as objVal decodes the value bytes, most
                ' significant first, with the same sign behaviour once the first byte reaches
                ' &H80.
                Dim temp(0 To 3) As Byte
                temp(3) = objDefault(0)
                temp(2) = objDefault(1)
                temp(1) = objDefault(2)
                temp(0) = objDefault(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same rule as the objVal setter: negatives throw before any write, and everything
                ' else is stored big-endian into objDefault.
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objDefault(0) = temp(3)
                    objDefault(1) = temp(2)
                    objDefault(2) = temp(1)
                    objDefault(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Works like objValBytes, but on the default array: the live array is returned, and a
        ''' replacement is kept by reference only when its length matches.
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

        ''' <summary>
        ''' Only objValue and the qualifier are consulted; the default and access bytes have no
        ''' effect on the result, and nothing is thrown for an out-of-range value.
        ''' </summary>
        Public Function validate() As Boolean
            Dim temp(0 To 3) As Byte
            temp(3) = objValue(0)
            temp(2) = objValue(1)
            temp(1) = objValue(2)
            temp(0) = objValue(3)
            ' Reads the bytes as unsigned, so a first byte of &H80 or more still gives a positive
            ' number here. The mask keeps the exponent between 0 and 7, and 10 ^ yields a Double,
            ' so the division keeps fractions. Example: raw 123456 with qualifier 2 gives 1234.56.
            Dim m As Double = BitConverter.ToUInt32(temp, 0) / (10 ^ (objQualificator And 7))
            ' The raw number is unsigned and the divisor positive, so only the upper bound can
            ' fail. Example: raw 1000000000 fails with qualifier 0 but passes with qualifier 1
            ' (100000000). Raw 999999999 (&H3B9AC9FF) passes even with qualifier 0.
            If m >= 0 And m <= 999999999 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Declares its own fields and otherwise behaves like Tot_Vme_pf_f2: a four-byte big-endian
    ''' value and default, a 0–6 qualifier, an access byte, and validate with a 999999999 ceiling.
    ''' Only the identifier bytes set it apart from the other Tot classes here.
    ''' </summary>
    Public Class Tot_Vme_pf_f3
        ''' <summary>
        ''' Every Tot class below starts its identifier with 2 and differs in the second byte:
        ''' &amp;H3C here, then &amp;H50 through &amp;H55.
        ''' </summary>
        Private objectId() As Byte = New Byte() {2, &H3C}  ' area, class 2

        ''' <summary>
        ''' Starts at 0, so until objQlf is set validate divides by 10 ^ 0 = 1 and checks the raw
        ''' number itself.
        ''' </summary>
        Private objQualificator As Byte  ' area, class 2
        ''' <summary>
        ''' Stored most significant byte first. A new instance holds four zero bytes, so objVal
        ''' reads 0 and validate returns True.
        ''' </summary>
        Private objValue(0 To 3) As Byte 'valore 0-99999999,9 kWh, class 0-1-2
        ''' <summary>
        ''' 15 is &amp;H0F, the low four bits set; objAcc can overwrite it with any Byte.
        ''' </summary>
        Private objAccess As Byte = 15        'accessi alle funzioni, write 4 bit, read 4 bit  254=unspecified
        ''' <summary>
        ''' Same four-byte, most-significant-first layout as objValue, starting at zero. validate
        ''' never reads it.
        ''' </summary>
        Private objDefault(0 To 3) As Byte    'Unsigned32

        ''' <summary>
        ''' Hands out the identifier array itself; ReadOnly prevents replacing the array but not
        ''' changing its elements through the returned reference.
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
            Set(ByVal value As Byte)
                ' Accepts 0 to 6 and rejects 7 and above before assigning, as in the class above.
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objVal() As Integer
            Get
                ' Reverses the stored bytes for BitConverter. Example: {0, 0, &H30, &H39} becomes
                ' temp {&H39, &H30, 0, 0}, read as 12345.
                Dim temp(0 To 3) As Byte
                temp(3) = objValue(0)
                temp(2) = objValue(1)
                temp(1) = objValue(2)
                temp(0) = objValue(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Negative input throws before any byte changes; any non-negative Integer is
                ' stored.
                If value >= 0 And value < 4294967296 Then
                    ' Example: 10000000 (&H00989680) gives temp {&H80, &H96, &H98, 0} and objValue
                    ' {0, &H98, &H96, &H80}.
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objValue(0) = temp(3)
                    objValue(1) = temp(2)
                    objValue(2) = temp(1)
                    objValue(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto valore per operazione diretta
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                ' The live array comes back, so edits made through it alter what objVal and
                ' validate see.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' A four-byte array replaces the field by reference; any other length throws and
                ' the old array stays.
                If value.Length = objValue.Length Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If

            End Set
        End Property


        ''' <summary>
        ''' Any Byte is accepted, so this replaces the default of 15 unconditionally.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objDef() As Integer
            Get
                ' Decodes objDefault the same way objVal decodes objValue.
                Dim temp(0 To 3) As Byte
                temp(3) = objDefault(0)
                temp(2) = objDefault(1)
                temp(1) = objDefault(2)
                temp(0) = objDefault(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same non-negative rule as the objVal setter, applied to the default bytes.
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objDefault(0) = temp(3)
                    objDefault(1) = temp(2)
                    objDefault(2) = temp(1)
                    objDefault(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                ' Length must be four; the caller's array becomes the stored default without
                ' copying.
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Result depends only on objValue and the qualifier, not on the default or access bytes.
        ''' </summary>
        Public Function validate() As Boolean
            Dim temp(0 To 3) As Byte
            temp(3) = objValue(0)
            temp(2) = objValue(1)
            temp(1) = objValue(2)
            temp(0) = objValue(3)
            ' Example: raw 4294967295 (all bytes &HFF) gives 4294967295 with qualifier 0 and
            ' fails; with qualifier 1 it gives 429496729.5 and passes.
            Dim m As Double = BitConverter.ToUInt32(temp, 0) / (10 ^ (objQualificator And 7))
            If m >= 0 And m <= 999999999 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Same layout and rules as Tot_Vme_pf_f3: four-byte big-endian value and default, a 0–6
    ''' qualifier, an access byte starting at 15, and validate capped at 999999999. Only the
    ''' identifier differs.
    ''' </summary>
    Public Class Tot_Vcor_f1
        ''' <summary>
        ''' Second identifier byte &amp;H50 distinguishes this object from the other Tot classes in
        ''' this file.
        ''' </summary>
        Private objectId() As Byte = New Byte() {2, &H50}  ' area, class 2

        Private objQualificator As Byte  ' area, class 2
        Private objValue(0 To 3) As Byte 'valore 0-99999999,9 kWh, class 0-1-2
        Private objAccess As Byte = 15        'accessi alle funzioni, write 4 bit, read 4 bit  254=unspecified
        Private objDefault(0 To 3) As Byte    'Unsigned32

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        Public Property objQlf() As Byte
            Get
                Return objQualificator

            End Get
            Set(ByVal value As Byte)
                ' The qualifier is limited to 0–6 on write, even though validate would mask it to
                ' 0–7.
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objVal() As Integer
            Get
                ' Big-endian bytes are reversed into temp so that BitConverter, reading machine
                ' order, sees the right number.
                Dim temp(0 To 3) As Byte
                temp(3) = objValue(0)
                temp(2) = objValue(1)
                temp(1) = objValue(2)
                temp(0) = objValue(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Only negatives throw; the check precedes every write, so a rejection leaves
                ' objValue as it was.
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objValue(0) = temp(3)
                    objValue(1) = temp(2)
                    objValue(2) = temp(1)
                    objValue(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto valore per operazione diretta
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' The stored array is swapped only for one of equal length, and it is then shared
                ' with the caller.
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
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objDef() As Integer
            Get
                Dim temp(0 To 3) As Byte
                temp(3) = objDefault(0)
                temp(2) = objDefault(1)
                temp(1) = objDefault(2)
                temp(0) = objDefault(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objDefault(0) = temp(3)
                    objDefault(1) = temp(2)
                    objDefault(2) = temp(1)
                    objDefault(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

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

        Public Function validate() As Boolean
            Dim temp(0 To 3) As Byte
            temp(3) = objValue(0)
            temp(2) = objValue(1)
            temp(1) = objValue(2)
            temp(0) = objValue(3)
            ' Example: raw 5000000000 can't occur in four bytes, but raw 2000000000 with qualifier
            ' 0 fails and with qualifier 2 gives 20000000 and passes.
            Dim m As Double = BitConverter.ToUInt32(temp, 0) / (10 ^ (objQualificator And 7))
            If m >= 0 And m <= 999999999 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Same behaviour as Tot_Vcor_f1 with its own identifier; all value, default, qualifier and
    ''' access rules carry over unchanged.
    ''' </summary>
    Public Class Tot_Vcor_f2
        ''' <summary>
        ''' Identifier second byte &amp;H51.
        ''' </summary>
        Private objectId() As Byte = New Byte() {2, &H51}  ' area, class 2

        Private objQualificator As Byte  ' area, class 2
        Private objValue(0 To 3) As Byte 'valore 0-99999999,9 kWh, class 0-1-2
        Private objAccess As Byte = 15        'accessi alle funzioni, write 4 bit, read 4 bit  254=unspecified
        Private objDefault(0 To 3) As Byte    'Unsigned32

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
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

        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objVal() As Integer
            Get
                ' Most significant byte first in storage, reversed for BitConverter; a first byte
                ' of &H80 or more reads back negative here.
                Dim temp(0 To 3) As Byte
                temp(3) = objValue(0)
                temp(2) = objValue(1)
                temp(1) = objValue(2)
                temp(0) = objValue(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Non-negative Integers are stored; negatives raise ApplicationException with no
                ' partial write.
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objValue(0) = temp(3)
                    objValue(1) = temp(2)
                    objValue(2) = temp(1)
                    objValue(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto valore per operazione diretta
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Accepts only a four-byte array and keeps it by reference.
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
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objDef() As Integer
            Get
                Dim temp(0 To 3) As Byte
                temp(3) = objDefault(0)
                temp(2) = objDefault(1)
                temp(1) = objDefault(2)
                temp(0) = objDefault(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objDefault(0) = temp(3)
                    objDefault(1) = temp(2)
                    objDefault(2) = temp(1)
                    objDefault(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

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

        Public Function validate() As Boolean
            Dim temp(0 To 3) As Byte
            temp(3) = objValue(0)
            temp(2) = objValue(1)
            temp(1) = objValue(2)
            temp(0) = objValue(3)
            ' Unsigned read, then scaling by ten to the masked qualifier; example raw 999999999
            ' with qualifier 3 gives 999999.999 and passes.
            Dim m As Double = BitConverter.ToUInt32(temp, 0) / (10 ^ (objQualificator And 7))
            If m >= 0 And m <= 999999999 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Same behaviour as the preceding Tot classes, identified by its own second identifier byte.
    ''' </summary>
    Public Class Tot_Vcor_f3
        ''' <summary>
        ''' Identifier second byte &amp;H52.
        ''' </summary>
        Private objectId() As Byte = New Byte() {2, &H52}  ' area, class 2

        Private objQualificator As Byte  ' area, class 2
        Private objValue(0 To 3) As Byte 'valore 0-99999999,9 kWh, class 0-1-2
        Private objAccess As Byte = 15        'accessi alle funzioni, write 4 bit, read 4 bit  254=unspecified
        Private objDefault(0 To 3) As Byte    'Unsigned32

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        Public Property objQlf() As Byte
            Get
                Return objQualificator

            End Get
            Set(ByVal value As Byte)
                ' Qualifier writes above 6 throw and keep the old value.
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objVal() As Integer
            Get
                ' Reverses the four big-endian bytes before the signed BitConverter read.
                Dim temp(0 To 3) As Byte
                temp(3) = objValue(0)
                temp(2) = objValue(1)
                temp(1) = objValue(2)
                temp(0) = objValue(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objValue(0) = temp(3)
                    objValue(1) = temp(2)
                    objValue(2) = temp(1)
                    objValue(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto valore per operazione diretta
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Replacement requires equal length; the new array is held, not copied.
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
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objDef() As Integer
            Get
                Dim temp(0 To 3) As Byte
                temp(3) = objDefault(0)
                temp(2) = objDefault(1)
                temp(1) = objDefault(2)
                temp(0) = objDefault(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objDefault(0) = temp(3)
                    objDefault(1) = temp(2)
                    objDefault(2) = temp(1)
                    objDefault(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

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

        Public Function validate() As Boolean
            Dim temp(0 To 3) As Byte
            temp(3) = objValue(0)
            temp(2) = objValue(1)
            temp(1) = objValue(2)
            temp(0) = objValue(3)
            ' The same raw bytes can pass or fail depending on the qualifier; raw 1500000000 fails
            ' with qualifier 0 and passes with qualifier 1 (150000000).
            Dim m As Double = BitConverter.ToUInt32(temp, 0) / (10 ^ (objQualificator And 7))
            If m >= 0 And m <= 999999999 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Same behaviour as the preceding Tot classes, identified by its own second identifier byte.
    ''' </summary>
    Public Class Tot_Vpre_f1
        ''' <summary>
        ''' Identifier second byte &amp;H53.
        ''' </summary>
        Private objectId() As Byte = New Byte() {2, &H53}  ' area, class 2

        Private objQualificator As Byte  ' area, class 2
        Private objValue(0 To 3) As Byte 'valore 0-99999999,9 kWh, class 0-1-2
        Private objAccess As Byte = 15        'accessi alle funzioni, write 4 bit, read 4 bit  254=unspecified
        Private objDefault(0 To 3) As Byte    'Unsigned32

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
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

        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objVal() As Integer
            Get
                ' Decodes the four stored bytes, most significant first, through a reversed copy.
                Dim temp(0 To 3) As Byte
                temp(3) = objValue(0)
                temp(2) = objValue(1)
                temp(1) = objValue(2)
                temp(0) = objValue(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Negatives throw before any write; every other Integer is stored.
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objValue(0) = temp(3)
                    objValue(1) = temp(2)
                    objValue(2) = temp(1)
                    objValue(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto valore per operazione diretta
        ''' </summary>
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


        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objDef() As Integer
            Get
                Dim temp(0 To 3) As Byte
                temp(3) = objDefault(0)
                temp(2) = objDefault(1)
                temp(1) = objDefault(2)
                temp(0) = objDefault(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objDefault(0) = temp(3)
                    objDefault(1) = temp(2)
                    objDefault(2) = temp(1)
                    objDefault(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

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

        Public Function validate() As Boolean
            Dim temp(0 To 3) As Byte
            temp(3) = objValue(0)
            temp(2) = objValue(1)
            temp(1) = objValue(2)
            temp(0) = objValue(3)
            ' The unsigned decode divided by 10 ^ (qualifier And 7) is tested against 999999999.
            Dim m As Double = BitConverter.ToUInt32(temp, 0) / (10 ^ (objQualificator And 7))
            If m >= 0 And m <= 999999999 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Same behaviour as the preceding Tot classes, identified by its own second identifier byte.
    ''' </summary>
    Public Class Tot_Vpre_f2
        ''' <summary>
        ''' Identifier second byte &amp;H54.
        ''' </summary>
        Private objectId() As Byte = New Byte() {2, &H54}  ' area, class 2

        Private objQualificator As Byte  ' area, class 2
        Private objValue(0 To 3) As Byte 'valore 0-99999999,9 kWh, class 0-1-2
        Private objAccess As Byte = 15        'accessi alle funzioni, write 4 bit, read 4 bit  254=unspecified
        Private objDefault(0 To 3) As Byte    'Unsigned32

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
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

        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objVal() As Integer
            Get
                ' Reverses the stored big-endian bytes into machine order for the signed read.
                Dim temp(0 To 3) As Byte
                temp(3) = objValue(0)
                temp(2) = objValue(1)
                temp(1) = objValue(2)
                temp(0) = objValue(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Only negatives are rejected; the write happens after the check.
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objValue(0) = temp(3)
                    objValue(1) = temp(2)
                    objValue(2) = temp(1)
                    objValue(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto valore per operazione diretta
        ''' </summary>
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


        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objDef() As Integer
            Get
                Dim temp(0 To 3) As Byte
                temp(3) = objDefault(0)
                temp(2) = objDefault(1)
                temp(1) = objDefault(2)
                temp(0) = objDefault(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objDefault(0) = temp(3)
                    objDefault(1) = temp(2)
                    objDefault(2) = temp(1)
                    objDefault(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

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

        Public Function validate() As Boolean
            Dim temp(0 To 3) As Byte
            temp(3) = objValue(0)
            temp(2) = objValue(1)
            temp(1) = objValue(2)
            temp(0) = objValue(3)
            ' A new instance, with value bytes zero and qualifier zero, gives 0 here and passes.
            Dim m As Double = BitConverter.ToUInt32(temp, 0) / (10 ^ (objQualificator And 7))
            If m >= 0 And m <= 999999999 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Last of the Tot classes in this file; same rules as the others, with its own identifier.
    ''' </summary>
    Public Class Tot_Vpre_f3
        ''' <summary>
        ''' Identifier second byte &amp;H55.
        ''' </summary>
        Private objectId() As Byte = New Byte() {2, &H55}  ' area, class 2

        Private objQualificator As Byte  ' area, class 2
        Private objValue(0 To 3) As Byte 'valore 0-99999999,9 kWh, class 0-1-2
        Private objAccess As Byte = 15        'accessi alle funzioni, write 4 bit, read 4 bit  254=unspecified
        Private objDefault(0 To 3) As Byte    'Unsigned32

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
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

        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objVal() As Integer
            Get
                ' Most significant byte first in storage, reversed for BitConverter.
                Dim temp(0 To 3) As Byte
                temp(3) = objValue(0)
                temp(2) = objValue(1)
                temp(1) = objValue(2)
                temp(0) = objValue(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Negative input throws and leaves objValue unchanged.
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objValue(0) = temp(3)
                    objValue(1) = temp(2)
                    objValue(2) = temp(1)
                    objValue(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto valore per operazione diretta
        ''' </summary>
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


        Public Property objAcc() As Byte
            Get
                Return objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-4.294.967.295 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objDef() As Integer
            Get
                Dim temp(0 To 3) As Byte
                temp(3) = objDefault(0)
                temp(2) = objDefault(1)
                temp(1) = objDefault(2)
                temp(0) = objDefault(3)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value < 4294967296 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objDefault(0) = temp(3)
                    objDefault(1) = temp(2)
                    objDefault(2) = temp(1)
                    objDefault(3) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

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

        Public Function validate() As Boolean
            Dim temp(0 To 3) As Byte
            temp(3) = objValue(0)
            temp(2) = objValue(1)
            temp(1) = objValue(2)
            temp(0) = objValue(3)
            ' Unsigned decode scaled by ten to the masked qualifier, then checked against
            ' 999999999.
            Dim m As Double = BitConverter.ToUInt32(temp, 0) / (10 ^ (objQualificator And 7))
            If m >= 0 And m <= 999999999 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    ''' <summary>
    ''' Like the Tot classes, but the value and default are three bytes each and validate caps the
    ''' scaled value at 300 instead of 999999999.
    ''' </summary>
    Public Class P
        ''' <summary>
        ''' First identifier byte 4 and second byte 0, unlike the Tot identifiers, which start with
        ''' 2.
        ''' </summary>
        Private objectId() As Byte = New Byte() {4, 0}  ' area, class 4
        ' qualificator size is 1 byte 
        ' objValue size is 3 bytes
        ' objAccess is 1 byte 
        ' objDefault is 3 bytes

        Private objQualificator As Byte  ' area, class 4
        ''' <summary>
        ''' Three bytes, most significant first; a new instance reads 0 and validates True.
        ''' </summary>
        Private objValue(0 To 2) As Byte 'valore, class 0-1-2
        ''' <summary>
        ''' 15 sets the low four bits; objAcc accepts any Byte in its place.
        ''' </summary>
        Private objAccess As Byte = 15        'accessi alle funzioni, write 4 bit, read 4 bit  254=unspecified
        ''' <summary>
        ''' Same three-byte layout as objValue, not read by validate.
        ''' </summary>
        Private objDefault(0 To 2) As Byte    'valore 0 

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        Public Property objQlf() As Byte
            Get
                Return objQualificator

            End Get
            Set(ByVal value As Byte)
                ' The same 0–6 qualifier limit as the Tot classes.
                If value >= 0 And value < 7 Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-16777215 volt, ampere, watt attivi, reattivi 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objVal() As Integer
            Get
                ' Only three bytes are copied, leaving temp(3) at zero, so the result stays
                ' between 0 and 16777215 and is never negative. Example: stored {1, &H11, &H70}
                ' gives temp {&H70, &H11, 1, 0}, read as &H011170 = 70000.
                Dim temp(0 To 3) As Byte
                temp(2) = objValue(0)
                temp(1) = objValue(1)
                temp(0) = objValue(2)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' The upper limit is reachable for an Integer here: 16777216 and above throw, as
                ' do negatives, before anything is written.
                If value >= 0 And value < 16777216 Then
                    ' The range check guarantees temp(3) is zero, so dropping it loses nothing.
                    ' Example: 70000 gives temp {&H70, &H11, 1, 0} and objValue {1, &H11, &H70}.
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objValue(0) = temp(2)
                    objValue(1) = temp(1)
                    objValue(2) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto valore per operazione diretta
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                ' Returns the live three-byte array; edits through it reach objVal and validate.
                Return objValue
            End Get
            Set(ByVal value As Byte())
                ' Only a three-byte array is accepted, and it is kept by reference.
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
            Set(ByVal value As Byte)
                ' Any Byte passes, so the access byte is replaced unconditionally.
                If value >= 0 And value < 256 Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' espone il contenuto dell'oggetto intero: 0-16777215 volt, ampere, watt attivi, reattivi 
        ''' </summary>
        ''' <value>Integer</value>
        ''' <returns>Integer</returns>
        Public Property objDef() As Integer
            Get
                ' Same three-byte decode as objVal, applied to the default bytes, with temp(3)
                ' left at zero.
                Dim temp(0 To 3) As Byte
                temp(2) = objDefault(0)
                temp(1) = objDefault(1)
                temp(0) = objDefault(2)
                Return BitConverter.ToInt32(temp, 0)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 0 to 16777215 and throws otherwise, with no partial write to objDefault.
                If value >= 0 And value < 16777216 Then
                    Dim temp As Byte() = BitConverter.GetBytes(value)
                    objDefault(0) = temp(2)
                    objDefault(1) = temp(1)
                    objDefault(2) = temp(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return objDefault
            End Get
            Set(ByVal value As Byte())
                ' The default array is replaced only by one of length three, which is then shared
                ' with the caller.
                If value.Length = objDefault.Length Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decodes three bytes with the top byte of temp left zero, then scales by the qualifier as
        ''' the Tot classes do.
        ''' </summary>
        Public Function validate() As Boolean
            Dim temp(0 To 3) As Byte
            temp(2) = objValue(0)
            temp(1) = objValue(1)
            temp(0) = objValue(2)
            Dim m As Double = BitConverter.ToUInt32(temp, 0) / (10 ^ (objQualificator And 7))
            ' Example: with qualifier 2, raw 30000 gives 300.00 and passes, while raw 30001 gives
            ' 300.01 and fails. With qualifier 6 even the largest raw value, 16777215, gives about
            ' 16.78 and passes.
            If m <= 300 And m >= 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    Partial Public Class P_15
        ' qualificator size is 1 byte 
        ' objValue size is 3 bytes
        ' objAccess is 1 byte 
        ' objDefault is 3 bytes

        Private objQualificator As Byte  ' area, class 4

    End Class
#End Region


End Class
