Option Strict On
Option Explicit On

Partial Public Class clsCtrObj

#Region "Classi per la gestione della richiesta/risposta dei Controller"

  Partial Public Class P_15
    ''' <summary>
    ''' Two-byte identifier that objId returns as-is. Each nested class in this region has a
    ''' different fixed pair.
    ''' </summary>
    Private objectId As Byte() = {4, 1}
    ''' <summary>
    ''' Three-byte value buffer stored most significant byte first. objVal, objValBytes and validate
    ''' all read this same array, and only objVal's setter checks the range of what goes into it.
    ''' </summary>
    Private objValue(2) As Byte
    ''' <summary>
    ''' The access byte starts at 15 and can be changed only through objAcc.
    ''' </summary>
    Private objAccess As Byte = 15
    ''' <summary>
    ''' Default value in the same three-byte, most-significant-first layout as objValue. It starts
    ''' zeroed here and is read and written through objDef and objDefBytes.
    ''' </summary>
    Private objDefault(2) As Byte

    ''' <summary>
    ''' The getter returns the identifier array itself, not a copy, so writing into the returned
    ''' array changes what later calls return.
    ''' </summary>
    Public ReadOnly Property objId() As Byte()
      Get
        Return (objectId)
      End Get
    End Property

    ''' <summary>
    ''' The qualifier is the power-of-ten exponent that validate divides by. The setter accepts only
    ''' 0 through 6 and throws otherwise, leaving the old qualifier in place.
    ''' </summary>
    Public Property objQlf() As Byte
      Get
        Return (objQualificator)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 7) Then
          objQualificator = value
        Else
          Throw New ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Unpacks the three stored bytes into an Integer between 0 and 16777215.
    ''' </summary>
    Public Property objVal() As Integer
      Get
        ' Four-byte scratch buffer for BitConverter. Element 3 is never written and stays 0, so
        ' the result can never be negative or exceed 16777215.
        Dim objReturn(3) As Byte

        ' Reverses the byte order, because objValue keeps the most significant byte first while
        ' BitConverter on a little-endian machine reads the lowest byte first. Example: stored {1,
        ' 17, 112} becomes {112, 17, 1, 0}, which reads as 65536 + 4352 + 112 = 70000.
        objReturn(2) = objValue(0)
        objReturn(1) = objValue(1)
        objReturn(0) = objValue(2)

        Return (BitConverter.ToInt32(objReturn, 0))
      End Get
      Set(ByVal value As Integer)
        ' Only values that fit in three bytes are accepted. For example, 16777216 or -1 throws,
        ' and objValue keeps its previous content.
        If (value >= 0) And (value < 16777216) Then
          Dim objReturn() As Byte
          ' On little-endian hardware GetBytes returns the four bytes lowest first. After the
          ' range check, byte 3 is always 0 and is dropped.
          objReturn = BitConverter.GetBytes(value)

          ' Writes into the existing array instead of replacing it, so a caller already holding
          ' the array from objValBytes sees the new value. Example: 70000 gives {112, 17, 1, 0}
          ' from GetBytes and is stored as {1, 17, 112}.
          objValue(0) = objReturn(2)
          objValue(1) = objReturn(1)
          objValue(2) = objReturn(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Raw access to the value buffer. The getter hands out the field's own array, and the setter
    ''' keeps the caller's array instead of copying it, so later writes by either side change the
    ''' stored value.
    ''' </summary>
    Public Property objValBytes() As Byte()
      Get
        Return (objValue)
      End Get
      Set(ByVal value As Byte())
        ' Only the length is compared; any three bytes are accepted whatever their content. A
        ' Nothing argument fails on .Length with a NullReferenceException before the comparison.
        If value.Length = objValue.Length Then
          objValue = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Every Byte lies in 0 to 255, so the setter stores whatever it is given.
    ''' </summary>
    Public Property objAcc() As Byte
      Get
        Return (objAccess)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 256) Then
          objAccess = value
        Else
          Throw New ApplicationException(CStr(CTR_error_access_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' The default as an Integer, packed and unpacked exactly like objVal but over objDefault.
    ''' </summary>
    Public Property objDef() As Integer
      Get
        ' This local reuses the property name objVal only inside this getter. It is a scratch
        ' buffer whose byte 3 stays 0.
        Dim objVal(3) As Byte

        objVal(2) = objDefault(0)
        objVal(1) = objDefault(1)
        objVal(0) = objDefault(2)

        Return (BitConverter.ToInt32(objVal, 0))
      End Get
      Set(ByVal value As Integer)
        ' Same three-byte range rule as objVal. Out-of-range input throws and the old default
        ' stays.
        If (value >= 0) And (value < 16777216) Then
          Dim objVal() As Byte
          objVal = BitConverter.GetBytes(value)

          objDefault(0) = objVal(2)
          objDefault(1) = objVal(1)
          objDefault(2) = objVal(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Raw default buffer, shared by reference in both directions just like objValBytes, with only
    ''' a length check on assignment.
    ''' </summary>
    Public Property objDefBytes() As Byte()
      Get
        Return (objDefault)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objDefault.Length Then
          objDefault = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Scales the stored value by the qualifier and reports whether it lies in 0 to 300. It reads
    ''' objValue directly and changes no state.
    ''' </summary>
    Public Function validate() As Boolean
      Dim tmp(3) As Byte

      ' Same most-significant-first unpacking as the objVal getter, with tmp(3) left 0.
      tmp(2) = objValue(0)
      tmp(1) = objValue(1)
      tmp(0) = objValue(2)

      Dim value As Double

      ' Divides the raw integer by 10 raised to the qualifier, giving a Double; the And 7 mask
      ' keeps the exponent within 0 to 7. Example: raw 25000 with qualifier 2 gives 250.0 and
      ' passes, while the same raw value with qualifier 1 gives 2500.0 and fails.
      value = BitConverter.ToInt32(tmp, 0) / (10 ^ (objQualificator And 7))

      ' Both bounds are inclusive, so exactly 0 and exactly 300 return True.
      If (value <= 300) And (value >= 0) Then
        Return True
      Else
        Return False
      End If
    End Function
  End Class

  ''' <summary>
  ''' Same layout, accessors and 0-to-300 check as P_15, under a different identifier pair. This
  ''' class declares its own qualifier field.
  ''' </summary>
  Public Class P_h
    Private objectId As Byte() = {4, 2}
    ''' <summary>
    ''' The qualifier starts at 0, so validate divides by 10 ^ 0 = 1 and compares the raw integer
    ''' itself until objQlf changes it.
    ''' </summary>
    Private objQualificator As Byte
    ''' <summary>
    ''' Starts zeroed, so a new instance reads 0 through objVal and passes validate.
    ''' </summary>
    Private objValue(2) As Byte
    Private objAccess As Byte = 15
    Private objDefault(2) As Byte

    Public ReadOnly Property objId() As Byte()
      Get
        Return (objectId)
      End Get
    End Property

    Public Property objQlf() As Byte
      Get
        Return (objQualificator)
      End Get
      Set(ByVal value As Byte)
        ' Only exponents 0 through 6 are stored; 7 or more throws.
        If (value >= 0) And (value < 7) Then
          objQualificator = value
        Else
          Throw New ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
        End If
      End Set
    End Property

    Public Property objVal() As Integer
      Get
        Dim objReturn(3) As Byte

        ' Byte order is swapped as in P_15: objValue(0) becomes the high byte of the Integer.
        objReturn(2) = objValue(0)
        objReturn(1) = objValue(1)
        objReturn(0) = objValue(2)

        Return (BitConverter.ToInt32(objReturn, 0))
      End Get
      Set(ByVal value As Integer)
        ' Accepts 0 to 16777215, the largest number three bytes can hold; 16777216 throws.
        If (value >= 0) And (value < 16777216) Then
          Dim objReturn() As Byte
          objReturn = BitConverter.GetBytes(value)

          ' Stored most significant byte first into the existing buffer.
          objValue(0) = objReturn(2)
          objValue(1) = objReturn(1)
          objValue(2) = objReturn(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objValBytes() As Byte()
      Get
        Return (objValue)
      End Get
      Set(ByVal value As Byte())
        ' A four-byte array, for example, throws here even though objVal could represent its lower
        ' three bytes.
        If value.Length = objValue.Length Then
          objValue = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objAcc() As Byte
      Get
        Return (objAccess)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 256) Then
          objAccess = value
        Else
          Throw New ApplicationException(CStr(CTR_error_access_not_allowed))
        End If
      End Set
    End Property

    Public Property objDef() As Integer
      Get
        Dim objVal(3) As Byte

        ' Unpacks the default with the same reversal used for the value.
        objVal(2) = objDefault(0)
        objVal(1) = objDefault(1)
        objVal(0) = objDefault(2)

        Return (BitConverter.ToInt32(objVal, 0))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value < 16777216) Then
          Dim objVal() As Byte
          objVal = BitConverter.GetBytes(value)

          objDefault(0) = objVal(2)
          objDefault(1) = objVal(1)
          objDefault(2) = objVal(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objDefBytes() As Byte()
      Get
        Return (objDefault)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objDefault.Length Then
          objDefault = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same 0-to-300 test as P_15, applied to this instance's value and qualifier.
    ''' </summary>
    Public Function validate() As Boolean
      Dim tmp(3) As Byte

      tmp(2) = objValue(0)
      tmp(1) = objValue(1)
      tmp(0) = objValue(2)

      Dim value As Double

      ' Example: raw 300 with qualifier 0 gives 300.0 and passes; raw 301 gives 301.0 and fails.
      value = BitConverter.ToInt32(tmp, 0) / (10 ^ (objQualificator And 7))

      If (value <= 300) And (value >= 0) Then
        Return True
      Else
        Return False
      End If
    End Function
  End Class

  ''' <summary>
  ''' Same accessors as P_h, but with a preset qualifier and default and a narrower 0-to-2 range in
  ''' validate.
  ''' </summary>
  Public Class P_i
    Dim controller As Byte
    Private objectId As Byte() = {4, 38}
    ''' <summary>
    ''' The qualifier starts at 5, so validate divides by 100000 unless objQlf is set.
    ''' </summary>
    Private objQualificator As Byte = 5
    ''' <summary>
    ''' The value starts zeroed, so a fresh instance scales to 0 and passes validate.
    ''' </summary>
    Private objValue(2) As Byte
    Private objAccess As Byte = 15
    ''' <summary>
    ''' Unlike P_h, the default starts as a preset three-byte array. objDef reads it most
    ''' significant byte first, through the same reversal as objVal.
    ''' </summary>
    Private objDefault() As Byte = {1, 139, 205}

    Public ReadOnly Property objId() As Byte()
      Get
        Return (objectId)
      End Get
    End Property

    Public Property objQlf() As Byte
      Get
        Return (objQualificator)
      End Get
      Set(ByVal value As Byte)
        ' Any qualifier 0 to 6 replaces the preset 5; 7 or above throws.
        If (value >= 0) And (value < 7) Then
          objQualificator = value
        Else
          Throw New ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Returns the unscaled integer; the qualifier is applied only inside validate.
    ''' </summary>
    Public Property objVal() As Integer
      Get
        Dim objReturn(3) As Byte

        objReturn(2) = objValue(0)
        objReturn(1) = objValue(1)
        objReturn(0) = objValue(2)

        Return (BitConverter.ToInt32(objReturn, 0))
      End Get
      Set(ByVal value As Integer)
        ' The range check is on the raw integer, not on the scaled value validate tests, so a
        ' value this setter accepts can still fail validate.
        If (value >= 0) And (value < 16777216) Then
          Dim objReturn() As Byte
          objReturn = BitConverter.GetBytes(value)

          objValue(0) = objReturn(2)
          objValue(1) = objReturn(1)
          objValue(2) = objReturn(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objValBytes() As Byte()
      Get
        Return (objValue)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objValue.Length Then
          objValue = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objAcc() As Byte
      Get
        Return (objAccess)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 256) Then
          objAccess = value
        Else
          Throw New ApplicationException(CStr(CTR_error_access_not_allowed))
        End If
      End Set
    End Property

    Public Property objDef() As Integer
      Get
        Dim objVal(3) As Byte

        objVal(2) = objDefault(0)
        objVal(1) = objDefault(1)
        objVal(0) = objDefault(2)

        Return (BitConverter.ToInt32(objVal, 0))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value < 16777216) Then
          Dim objVal() As Byte
          objVal = BitConverter.GetBytes(value)

          ' Overwrites the preset default array in place, byte by byte.
          objDefault(0) = objVal(2)
          objDefault(1) = objVal(1)
          objDefault(2) = objVal(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objDefBytes() As Byte()
      Get
        Return (objDefault)
      End Get
      Set(ByVal value As Byte())
        ' Assigning a new three-byte array replaces the preset default reference entirely.
        If value.Length = objDefault.Length Then
          objDefault = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Function validate() As Boolean
      Dim tmp(3) As Byte

      tmp(2) = objValue(0)
      tmp(1) = objValue(1)
      tmp(0) = objValue(2)

      Dim value As Double

      ' With the preset qualifier 5, raw 150000 scales to 1.5 and passes, while raw 250000 scales
      ' to 2.5 and fails.
      value = BitConverter.ToInt32(tmp, 0) / (10 ^ (objQualificator And 7))

      ' Inclusive range 0 to 2.
      If (value >= 0) And (value <= 2) Then
        Return True
      Else
        Return False
      End If
    End Function
  End Class

  ''' <summary>
  ''' Same accessors and preset qualifier as P_i under its own identifier pair, but validate only
  ''' tests the lower bound.
  ''' </summary>
  Public Class Pb
    Dim controller As Byte
    Private objectId As Byte() = {4, 145}
    ''' <summary>
    ''' The qualifier starts at 5; it changes the scaled number but cannot change validate's result
    ''' here.
    ''' </summary>
    Private objQualificator As Byte = 5
    Private objValue(2) As Byte
    Private objAccess As Byte = 15
    ''' <summary>
    ''' Preset default array, read through objDef with the same byte reversal.
    ''' </summary>
    Private objDefault() As Byte = {1, 139, 205}

    Public ReadOnly Property objId() As Byte()
      Get
        Return (objectId)
      End Get
    End Property

    Public Property objQlf() As Byte
      Get
        Return (objQualificator)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 7) Then
          objQualificator = value
        Else
          Throw New ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
        End If
      End Set
    End Property

    Public Property objVal() As Integer
      Get
        Dim objReturn(3) As Byte

        objReturn(2) = objValue(0)
        objReturn(1) = objValue(1)
        objReturn(0) = objValue(2)

        Return (BitConverter.ToInt32(objReturn, 0))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value < 16777216) Then
          Dim objReturn() As Byte
          objReturn = BitConverter.GetBytes(value)

          objValue(0) = objReturn(2)
          objValue(1) = objReturn(1)
          objValue(2) = objReturn(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objValBytes() As Byte()
      Get
        Return (objValue)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objValue.Length Then
          objValue = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objAcc() As Byte
      Get
        Return (objAccess)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 256) Then
          objAccess = value
        Else
          Throw New ApplicationException(CStr(CTR_error_access_not_allowed))
        End If
      End Set
    End Property

    Public Property objDef() As Integer
      Get
        Dim objVal(3) As Byte

        objVal(2) = objDefault(0)
        objVal(1) = objDefault(1)
        objVal(0) = objDefault(2)

        Return (BitConverter.ToInt32(objVal, 0))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value < 16777216) Then
          Dim objVal() As Byte
          objVal = BitConverter.GetBytes(value)

          objDefault(0) = objVal(2)
          objDefault(1) = objVal(1)
          objDefault(2) = objVal(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objDefBytes() As Byte()
      Get
        Return (objDefault)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objDefault.Length Then
          objDefault = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Function validate() As Boolean
      Dim tmp(3) As Byte

      tmp(2) = objValue(0)
      tmp(1) = objValue(1)
      tmp(0) = objValue(2)

      Dim value As Double

      ' The unpacked integer comes from three bytes with the top byte 0, so it is never negative,
      ' and dividing by a positive power of ten keeps it non-negative.
      value = BitConverter.ToInt32(tmp, 0) / (10 ^ (objQualificator And 7))

      ' Given that, this test is met for every stored value, so validate returns True for any
      ' instance.
      If (value >= 0) Then
        Return True
      Else
        Return False
      End If
    End Function
  End Class

  ''' <summary>
  ''' Same three-byte value, default and qualifier handling as P_h, under a different identifier
  ''' group and with a 0-to-500 range in validate.
  ''' </summary>
  Public Class T
    Private objectId As Byte() = {7, 0}
    ''' <summary>
    ''' The qualifier starts at 0, so validate compares the raw integer until objQlf is set.
    ''' </summary>
    Private objQualificator As Byte
    Private objValue(2) As Byte
    Private objAccess As Byte = 15
    Private objDefault(2) As Byte

    Public ReadOnly Property objId() As Byte()
      Get
        Return (objectId)
      End Get
    End Property

    Public Property objQlf() As Byte
      Get
        Return (objQualificator)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 7) Then
          objQualificator = value
        Else
          Throw New ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Reads objValue most significant byte first into an Integer.
    ''' </summary>
    Public Property objVal() As Integer
      Get
        Dim objReturn(3) As Byte

        objReturn(2) = objValue(0)
        objReturn(1) = objValue(1)
        objReturn(0) = objValue(2)

        Return (BitConverter.ToInt32(objReturn, 0))
      End Get
      Set(ByVal value As Integer)
        ' Raw range 0 to 16777215, independent of the 500 limit in validate.
        If (value >= 0) And (value < 16777216) Then
          Dim objReturn() As Byte
          objReturn = BitConverter.GetBytes(value)

          objValue(0) = objReturn(2)
          objValue(1) = objReturn(1)
          objValue(2) = objReturn(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objValBytes() As Byte()
      Get
        Return (objValue)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objValue.Length Then
          objValue = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objAcc() As Byte
      Get
        Return (objAccess)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 256) Then
          objAccess = value
        Else
          Throw New ApplicationException(CStr(CTR_error_access_not_allowed))
        End If
      End Set
    End Property

    Public Property objDef() As Integer
      Get
        Dim objVal(3) As Byte

        objVal(2) = objDefault(0)
        objVal(1) = objDefault(1)
        objVal(0) = objDefault(2)

        Return (BitConverter.ToInt32(objVal, 0))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value < 16777216) Then
          Dim objVal() As Byte
          objVal = BitConverter.GetBytes(value)

          objDefault(0) = objVal(2)
          objDefault(1) = objVal(1)
          objDefault(2) = objVal(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objDefBytes() As Byte()
      Get
        Return (objDefault)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objDefault.Length Then
          objDefault = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Scales by the qualifier and accepts 0 to 500 inclusive.
    ''' </summary>
    Public Function validate() As Boolean
      Dim tmp(3) As Byte

      tmp(2) = objValue(0)
      tmp(1) = objValue(1)
      tmp(0) = objValue(2)

      Dim value As Double

      ' Example: raw 50001 with qualifier 2 gives 500.01 and fails; raw 50000 gives 500.0 and
      ' passes.
      value = BitConverter.ToInt32(tmp, 0) / (10 ^ (objQualificator And 7))

      If (value <= 500) And (value >= 0) Then
        Return True
      Else
        Return False
      End If
    End Function
  End Class

  ''' <summary>
  ''' Identical in behaviour to T, apart from its identifier pair.
  ''' </summary>
  Public Class T_15
    Private objectId As Byte() = {7, 1}
    ''' <summary>
    ''' Starts at 0; validate uses it as the power-of-ten exponent.
    ''' </summary>
    Private objQualificator As Byte
    Private objValue(2) As Byte
    Private objAccess As Byte = 15
    Private objDefault(2) As Byte

    Public ReadOnly Property objId() As Byte()
      Get
        Return (objectId)
      End Get
    End Property

    Public Property objQlf() As Byte
      Get
        Return (objQualificator)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 7) Then
          objQualificator = value
        Else
          Throw New ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
        End If
      End Set
    End Property

    Public Property objVal() As Integer
      Get
        Dim objReturn(3) As Byte

        objReturn(2) = objValue(0)
        objReturn(1) = objValue(1)
        objReturn(0) = objValue(2)

        Return (BitConverter.ToInt32(objReturn, 0))
      End Get
      Set(ByVal value As Integer)
        ' Same three-byte bound as the other classes; the limit is not scaled by the qualifier.
        If (value >= 0) And (value < 16777216) Then
          Dim objReturn() As Byte
          objReturn = BitConverter.GetBytes(value)

          objValue(0) = objReturn(2)
          objValue(1) = objReturn(1)
          objValue(2) = objReturn(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objValBytes() As Byte()
      Get
        Return (objValue)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objValue.Length Then
          objValue = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objAcc() As Byte
      Get
        Return (objAccess)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 256) Then
          objAccess = value
        Else
          Throw New ApplicationException(CStr(CTR_error_access_not_allowed))
        End If
      End Set
    End Property

    Public Property objDef() As Integer
      Get
        Dim objVal(3) As Byte

        objVal(2) = objDefault(0)
        objVal(1) = objDefault(1)
        objVal(0) = objDefault(2)

        Return (BitConverter.ToInt32(objVal, 0))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value < 16777216) Then
          Dim objVal() As Byte
          objVal = BitConverter.GetBytes(value)

          objDefault(0) = objVal(2)
          objDefault(1) = objVal(1)
          objDefault(2) = objVal(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objDefBytes() As Byte()
      Get
        Return (objDefault)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objDefault.Length Then
          objDefault = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Function validate() As Boolean
      Dim tmp(3) As Byte

      tmp(2) = objValue(0)
      tmp(1) = objValue(1)
      tmp(0) = objValue(2)

      Dim value As Double

      ' Example: raw 4999 with qualifier 1 gives 499.9 and passes.
      value = BitConverter.ToInt32(tmp, 0) / (10 ^ (objQualificator And 7))

      ' Inclusive 0-to-500 check, the same as T.
      If (value <= 500) And (value >= 0) Then
        Return True
      Else
        Return False
      End If
    End Function
  End Class

  ''' <summary>
  ''' Identical in behaviour to T and T_15, apart from its identifier pair.
  ''' </summary>
  Public Class T_h
    Private objectId As Byte() = {7, 2}
    ''' <summary>
    ''' Starts at 0, so the divisor is 1 until objQlf is set.
    ''' </summary>
    Private objQualificator As Byte
    Private objValue(2) As Byte
    Private objAccess As Byte = 15
    Private objDefault(2) As Byte

    Public ReadOnly Property objId() As Byte()
      Get
        Return (objectId)
      End Get
    End Property

    Public Property objQlf() As Byte
      Get
        Return (objQualificator)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 7) Then
          objQualificator = value
        Else
          Throw New ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
        End If
      End Set
    End Property

    Public Property objVal() As Integer
      Get
        Dim objReturn(3) As Byte

        objReturn(2) = objValue(0)
        objReturn(1) = objValue(1)
        objReturn(0) = objValue(2)

        Return (BitConverter.ToInt32(objReturn, 0))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value < 16777216) Then
          Dim objReturn() As Byte
          objReturn = BitConverter.GetBytes(value)

          objValue(0) = objReturn(2)
          objValue(1) = objReturn(1)
          objValue(2) = objReturn(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objValBytes() As Byte()
      Get
        Return (objValue)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objValue.Length Then
          objValue = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objAcc() As Byte
      Get
        Return (objAccess)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 256) Then
          objAccess = value
        Else
          Throw New ApplicationException(CStr(CTR_error_access_not_allowed))
        End If
      End Set
    End Property

    Public Property objDef() As Integer
      Get
        Dim objVal(3) As Byte

        objVal(2) = objDefault(0)
        objVal(1) = objDefault(1)
        objVal(0) = objDefault(2)

        Return (BitConverter.ToInt32(objVal, 0))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value < 16777216) Then
          Dim objVal() As Byte
          objVal = BitConverter.GetBytes(value)

          objDefault(0) = objVal(2)
          objDefault(1) = objVal(1)
          objDefault(2) = objVal(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objDefBytes() As Byte()
      Get
        Return (objDefault)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objDefault.Length Then
          objDefault = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Function validate() As Boolean
      Dim tmp(3) As Byte

      tmp(2) = objValue(0)
      tmp(1) = objValue(1)
      tmp(0) = objValue(2)

      Dim value As Double

      ' Example: raw 500 with qualifier 0 gives 500.0 and passes; raw 501 fails.
      value = BitConverter.ToInt32(tmp, 0) / (10 ^ (objQualificator And 7))

      If (value <= 500) And (value >= 0) Then
        Return True
      Else
        Return False
      End If
    End Function
  End Class

  ''' <summary>
  ''' Same accessors as T, with a preset qualifier and default; like Pb, validate only tests the
  ''' lower bound.
  ''' </summary>
  Public Class Tb
    Dim controller As Byte
    Private objectId As Byte() = {7, 177}
    ''' <summary>
    ''' The qualifier starts at 2, so validate divides by 100 unless changed.
    ''' </summary>
    Private objQualificator As Byte = 2
    Private objValue(2) As Byte
    Private objAccess As Byte = 15
    ''' <summary>
    ''' Preset default bytes, most significant first, unpacked by objDef through the same reversal.
    ''' </summary>
    Private objDefault() As Byte = {0, 112, 143}

    Public ReadOnly Property objId() As Byte()
      Get
        Return (objectId)
      End Get
    End Property

    Public Property objQlf() As Byte
      Get
        Return (objQualificator)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 7) Then
          objQualificator = value
        Else
          Throw New ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
        End If
      End Set
    End Property

    Public Property objVal() As Integer
      Get
        Dim objReturn(3) As Byte

        objReturn(2) = objValue(0)
        objReturn(1) = objValue(1)
        objReturn(0) = objValue(2)

        Return (BitConverter.ToInt32(objReturn, 0))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value < 16777216) Then
          Dim objReturn() As Byte
          objReturn = BitConverter.GetBytes(value)

          objValue(0) = objReturn(2)
          objValue(1) = objReturn(1)
          objValue(2) = objReturn(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objValBytes() As Byte()
      Get
        Return (objValue)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objValue.Length Then
          objValue = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objAcc() As Byte
      Get
        Return (objAccess)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 256) Then
          objAccess = value
        Else
          Throw New ApplicationException(CStr(CTR_error_access_not_allowed))
        End If
      End Set
    End Property

    Public Property objDef() As Integer
      Get
        Dim objVal(3) As Byte

        objVal(2) = objDefault(0)
        objVal(1) = objDefault(1)
        objVal(0) = objDefault(2)

        Return (BitConverter.ToInt32(objVal, 0))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value < 16777216) Then
          Dim objVal() As Byte
          objVal = BitConverter.GetBytes(value)

          objDefault(0) = objVal(2)
          objDefault(1) = objVal(1)
          objDefault(2) = objVal(0)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Property objDefBytes() As Byte()
      Get
        Return (objDefault)
      End Get
      Set(ByVal value As Byte())
        If value.Length = objDefault.Length Then
          objDefault = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    Public Function validate() As Boolean
      Dim tmp(3) As Byte

      tmp(2) = objValue(0)
      tmp(1) = objValue(1)
      tmp(0) = objValue(2)

      Dim value As Double

      ' As in Pb, the three-byte integer is never negative, so the scaled value is never negative
      ' either.
      value = BitConverter.ToInt32(tmp, 0) / (10 ^ (objQualificator And 7))

      ' This bound therefore holds for every stored value, and validate returns True for any
      ' instance.
      If (value >= 0) Then
        Return True
      Else
        Return False
      End If
    End Function
  End Class

  Partial Public Class Data_OraL
    ''' <summary>
    ''' Identifier pair for this date-and-time object, returned by reference through objId.
    ''' </summary>
    Private objectId() As Byte = {8, 0}
    Private objQualificator As Byte
    ''' <summary>
    ''' Nine-byte value, indexed by the accessors below as year, month, day, weekday, hour, minute,
    ''' second, a signed offset byte, and a period flag. It starts zeroed.
    ''' </summary>
    Private objValue(8) As Byte
    Private objAccess As Byte = 15
    ''' <summary>
    ''' Default in the same nine-byte order; objDefYear reads and writes its first element.
    ''' </summary>
    Private objDefault() As Byte = {5, 1, 1, 6, 0, 0, 0, 1, 0}

    Public ReadOnly Property objId() As Byte()
      Get
        Return (objectId)
      End Get
    End Property

    ''' <summary>
    ''' Unlike the 0-to-6 qualifier in the classes above, this setter stores any Byte, since every
    ''' Byte is below 256.
    ''' </summary>
    Public Property objQlf() As Byte
      Get
        Return (objQualificator)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 256) Then
          objQualificator = value
        Else
          Throw New ApplicationException(CStr(CTR_error_Qualificator_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Byte 0 holds a two-digit year, 0 to 99; the setter throws on anything larger and keeps the
    ''' old byte.
    ''' </summary>
    Public Property objValYear() As Byte
      Get
        Return (objValue(0))
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value <= 99) Then
          objValue(0) = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Byte 1 holds the month, 1 to 12; 0 or 13 throws.
    ''' </summary>
    Public Property objValMonth() As Byte
      Get
        Return (objValue(1))
      End Get
      Set(ByVal value As Byte)
        If (value >= 1) And (value <= 12) Then
          objValue(1) = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Byte 2 holds the day, range-checked on its own as 1 to 31.
    ''' </summary>
    Public Property objValDay() As Byte
      Get
        Return (objValue(2))
      End Get
      Set(ByVal value As Byte)
        If (value >= 1) And (value <= 31) Then
          objValue(2) = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Byte 3 holds the weekday, 1 to 7; 0 throws.
    ''' </summary>
    Public Property objValWeekDay() As Byte
      Get
        Return (objValue(3))
      End Get
      Set(ByVal value As Byte)
        If (value >= 1) And (value <= 7) Then
          objValue(3) = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Byte 4 holds the hour, 0 to 23.
    ''' </summary>
    Public Property objValHour() As Byte
      Get
        Return (objValue(4))
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value <= 23) Then
          objValue(4) = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Byte 5 holds the minute, 0 to 59.
    ''' </summary>
    Public Property objValMinute() As Byte
      Get
        Return (objValue(5))
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value <= 59) Then
          objValue(5) = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Byte 6 holds the second, 0 to 59.
    ''' </summary>
    Public Property objValSecond() As Byte
      Get
        Return (objValue(6))
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value <= 59) Then
          objValue(6) = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Byte 7 holds a signed offset in two's complement. The getter maps 128 to 255 onto -128 to
    ''' -1, and 0 to 127 pass through unchanged.
    ''' </summary>
    Public Property objValGMT() As Integer
      Get
        Dim value As Integer

        If objValue(7) > 127 Then
          value = objValue(7)
          ' Example: a stored 251 returns 251 - 256 = -5.
          value = value - 256
        Else
          value = objValue(7)
        End If

        Return (value)
      End Get
      Set(ByVal value As Integer)
        ' Negative offsets -12 to -1 are stored as value + 256 (for example, -5 becomes 251), and
        ' 0 to 13 are stored directly. Anything outside -12 to 13 throws, so this setter only
        ' writes 244 to 255 or 0 to 13.
        If (value >= -12) And (value < 0) Then
          objValue(7) = CByte(value + 256)
        ElseIf (value >= 0) And (value <= 13) Then
          objValue(7) = CByte(value)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Byte 8 is a period flag. Only 0 or 1 is accepted, and the getter widens the stored byte to
    ''' Integer.
    ''' </summary>
    Public Property objValPeriod() As Integer
      Get
        Return (objValue(8))
      End Get
      Set(ByVal value As Integer)
        If (value >= 0) And (value <= 1) Then
          ' CByte cannot overflow here because the value is already limited to 0 or 1.
          objValue(8) = CByte(value)
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Raw nine-byte buffer. The setter checks only the length, so bytes assigned this way skip
    ''' every per-field range check above, and the array is shared by reference rather than copied.
    ''' </summary>
    Public Property objValBytes() As Byte()
      Get
        Return (objValue)
      End Get
      Set(ByVal value As Byte())
        ' A Nothing argument fails on .Length with a NullReferenceException, not with the
        ' ApplicationException.
        If value.Length = objValue.Length Then
          objValue = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Every Byte fits 0 to 255, so any access value is stored.
    ''' </summary>
    Public Property objAcc() As Byte
      Get
        Return (objAccess)
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value < 256) Then
          objAccess = value
        Else
          Throw New ApplicationException(CStr(CTR_error_access_not_allowed))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Year of the default, held in byte 0 of objDefault, with the same 0-to-99 rule as objValYear.
    ''' The setter writes into the existing default array.
    ''' </summary>
    Public Property objDefYear() As Byte
      Get
        Return (objDefault(0))
      End Get
      Set(ByVal value As Byte)
        If (value >= 0) And (value <= 99) Then
          objDefault(0) = value
        Else
          Throw New ApplicationException(CStr(CTR_error_value_not_allowed))
        End If
      End Set
    End Property
  End Class

#End Region

End Class
