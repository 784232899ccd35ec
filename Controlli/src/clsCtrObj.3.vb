' Nested classes that each hold one register: a two-byte identifier, a qualificator byte, an
' access byte, and two four-byte arrays. One array holds the current value and the other the
' default, both stored most significant byte first. The Integer properties objVal and objDef
' reverse those bytes into BitConverter order and back, while objValBytes and objDefBytes hand out
' or replace the arrays themselves, so both views of a field read the same storage. validate
' decodes the value bytes, divides by a power of ten taken from the low three bits of the
' qualificator, and checks the result lies in 0..999999999. Because that scaling reads the
' qualificator when validate runs, objQlf should be set before calling validate, and every
' rejected input raises an ApplicationException.
Partial Public Class clsCtrObj
#Region "Totalizer"
#Region "Network Totalizer and Segmented Network Totalizer"
    'tot_var_bin
    Partial Public Class Tot_Vb_g
        'qualificator
        'value											'byte 1,2,3,4 value of the totalizer
        'Access Byte
        'Default
        ''' <summary>
        ''' The register value is kept in objValue as four bytes, most significant first. The getter
        ''' and setter convert between that layout and Int32, assuming a little-endian host.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                ' Scratch buffer that receives objValue in reverse order, so objValue(0), the most
                ' significant byte, lands in index 3, where BitConverter on a little-endian host
                ' takes the high byte from.
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objValue(0)
                returnArray(2) = objValue(1)
                returnArray(1) = objValue(2)
                returnArray(0) = objValue(3)

                ' Example: objValue {0, 0, &H01, &H2C} becomes {&H2C, &H01, 0, 0} and decodes to
                ' 300. A first stored byte of &H80 or more gives a negative result, because
                ' ToInt32 is signed.
                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Value is an Integer, so it can never reach 2 ^ 32 (computed as a Double) and the
                ' test in effect only refuses negative numbers; VB's And evaluates both
                ' comparisons.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    ' GetBytes gives the host order, least significant byte first on a
                    ' little-endian host. The four assignments below write the bytes back most
                    ' significant first into the existing objValue array rather than a new one, so
                    ' an array handed out earlier by objValBytes sees the change. Example: 300
                    ' gives {&H2C, &H01, 0, 0}, and objValue becomes {0, 0, &H01, &H2C}.
                    inputArray = BitConverter.GetBytes(Value)
                    objValue(0) = inputArray(3)
                    objValue(1) = inputArray(2)
                    objValue(2) = inputArray(1)
                    objValue(3) = inputArray(0)

                Else
                    ' A negative input leaves objValue untouched and raises the shared value error
                    ' message.
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set

        End Property
        ''' <summary>
        ''' Raw view of the value bytes. The getter returns the field's own array, not a copy, so a
        ''' caller writing into it changes objVal and the outcome of validate.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return (objValue)
            End Get
            Set(ByVal Value() As Byte)
                ' Only the length is compared, so any array of the current length is accepted and
                ' stored by reference; later writes by the caller, or by objVal's setter, go into
                ' that same array. A Nothing argument fails on .Length with a
                ' NullReferenceException before the comparison.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    ' An array of another length is refused and the previous array stays in place.
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Access byte, read and written without conversion.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return (objAccess)
            End Get
            Set(ByVal Value As Byte)
                ' A Byte can only hold 0..255, so every value passes this test and the setter
                ' always stores its argument.
                If Value >= 0 And Value < 2 ^ 8 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Decodes the default bytes exactly as objVal decodes the value bytes, with objDefault(0)
        ''' as the high byte. Example: {0, 0, &amp;H03, &amp;HE8} reads as 1000.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objDefault(0)
                returnArray(2) = objDefault(1)
                returnArray(1) = objDefault(2)
                returnArray(0) = objDefault(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Same rule as objVal: only negative Integers are refused, and accepted ones are
                ' written into the existing objDefault array most significant byte first.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    objDefault(0) = inputArray(3)
                    objDefault(1) = inputArray(2)
                    objDefault(2) = inputArray(1)
                    objDefault(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the default array itself; changes made through it show up in objDef.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return (objDefault)
            End Get
            Set(ByVal Value() As Byte)
                ' Accepts any array of the same length as the current default and keeps the
                ' caller's reference, not a copy.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns whether the stored value, after decimal scaling by the qualificator, falls
        ''' between 0 and 999999999 inclusive. It reads objValue and objQualificator and changes
        ''' neither, so calling it twice gives the same answer unless a setter runs in between.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim tmpResult As Boolean

            Dim tmpArray() As Byte
            ' Rebuilds the signed Int32 as objVal does, reversing the big-endian bytes into
            ' BitConverter order.
            tmpArray = New Byte(3) {}
            tmpArray(3) = objValue(0)
            tmpArray(2) = objValue(1)
            tmpArray(1) = objValue(2)
            tmpArray(0) = objValue(3)
            ' Only the low three bits of the qualificator choose the exponent, so the divisor is
            ' between 1 and 10000000, and the division is done in Double. Example: raw 1234567890
            ' with qualificator 1 gives 123456789.0, which passes; with qualificator 0 it stays
            ' 1234567890 and fails.
            tmp = BitConverter.ToInt32(tmpArray, 0) / System.Math.Pow(10, objQualificator And &H7)

            ' A negative raw value always fails, whatever the qualificator, because dividing by a
            ' positive power of ten keeps the sign. The bounds are compared on the scaled Double,
            ' so a fractional result such as 0.5 (raw 5, qualificator 1) also passes.
            If tmp >= 0 And tmp <= 999999999 Then
                tmpResult = True
            Else
                tmpResult = False
            End If

            Return (tmpResult)

            'tot_var_bin
        End Function
    End Class
#End Region

#Region "Partial Network Totalizer"
    'tot_var_part_bin
    Public Class Tot_Vb_pf
        ''' <summary>
        ''' Two-byte identifier returned by objId. In every class here that declares one, the first
        ''' byte is 2 and only the second byte differs.
        ''' </summary>
        Private objectId() As Byte = {2, 22}
        ''' <summary>
        ''' Starts at 0, so validate divides by 10 ^ 0 = 1 until objQlf is set.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Current value, four bytes with the most significant first. It is zero on creation, so
        ''' objVal reads 0 and validate returns True.
        ''' </summary>
        Private objValue() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Access byte, starting at &amp;HF (15).
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default value in the same four-byte layout, also zero on creation.
        ''' </summary>
        Private objDefault() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Returns the identifier array itself, so its bytes can still be changed through the
        ''' returned reference even though the property has no setter.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        ''' <summary>
        ''' Qualificator whose low three bits supply the decimal exponent used by validate.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' 2 ^ 3 - 1 is 7 and the comparison is strict, so only 0 through 6 are stored; 7
                ' or more throws and keeps the old qualificator. Example: 3 is accepted and makes
                ' validate divide by 1000.
                If Value >= 0 And Value < 2 ^ 3 - 1 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same big-endian decoding as the value getter above. Example: {&amp;H07, &amp;H5B,
        ''' &amp;HCD, &amp;H15} reads as 123456789.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objValue(0)
                returnArray(2) = objValue(1)
                returnArray(1) = objValue(2)
                returnArray(0) = objValue(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Only negative Integers are refused, since no Integer can reach the upper bound.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    ' The bytes are copied into the existing array, so an array obtained earlier
                    ' from objValBytes reflects the new value.
                    inputArray = BitConverter.GetBytes(Value)
                    objValue(0) = inputArray(3)
                    objValue(1) = inputArray(2)
                    objValue(2) = inputArray(1)
                    objValue(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Exposes and replaces the value array by reference, with no copying in either direction.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return (objValue)
            End Get
            Set(ByVal Value() As Byte)
                ' objValue starts with four bytes, so a four-byte array is required; after
                ' assignment the caller's array becomes the storage that objVal reads and writes.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Any Byte passes the range test below, so assignment always succeeds.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return (objAccess)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 2 ^ 8 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Default as an Integer, decoded from objDefault with the same byte reversal as objVal.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objDefault(0)
                returnArray(2) = objDefault(1)
                returnArray(1) = objDefault(2)
                returnArray(0) = objDefault(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Negative defaults are refused; others are split most significant byte first.
                ' Example: 65536 becomes {0, &H01, 0, 0}.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    objDefault(0) = inputArray(3)
                    objDefault(1) = inputArray(2)
                    objDefault(2) = inputArray(1)
                    objDefault(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Direct access to the default array; reads perform no checks.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return (objDefault)
            End Get
            Set(ByVal Value() As Byte)
                ' A mismatched length throws and leaves the old default array in place.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same scaling check as the first validate, using this instance's qualificator, which
        ''' objQlf keeps between 0 and 6.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim tmpResult As Boolean

            Dim tmpArray() As Byte
            tmpArray = New Byte(3) {}
            tmpArray(3) = objValue(0)
            tmpArray(2) = objValue(1)
            tmpArray(1) = objValue(2)
            tmpArray(0) = objValue(3)
            ' Example: raw 5000 with qualificator 3 gives 5.0 and passes. Raw 2000000000 with
            ' qualificator 0 exceeds 999999999 and fails, but with qualificator 1 it becomes
            ' 200000000 and passes.
            tmp = BitConverter.ToInt32(tmpArray, 0) / System.Math.Pow(10, objQualificator And &H7)

            ' Zero passes, because both bounds are inclusive.
            If tmp >= 0 And tmp <= 999999999 Then
                tmpResult = True
            Else
                tmpResult = False
            End If

            Return (tmpResult)

            'tot_var_part_bin
        End Function
    End Class
#End Region

#Region "Monitoring direction totalizer"
    'tot_var_mon_bin
    Public Class Tot_Vme
        ''' <summary>
        ''' Identifier {2, 48}; objId returns this array by reference.
        ''' </summary>
        Private objectId() As Byte = {2, 48}
        ''' <summary>
        ''' Zero until objQlf assigns a value from 0 to 6.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Value bytes, high byte first, zeroed at construction.
        ''' </summary>
        Private objValue() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Access starts at &amp;HF, the same initial value used by the other classes here.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default bytes, high byte first, zeroed at construction.
        ''' </summary>
        Private objDefault() As Byte = New Byte(3) {}
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        ''' <summary>
        ''' Qualificator read back exactly as stored.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                Return objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Accepts 0 through 6 only; any other byte raises an ApplicationException with the
                ' qualificator message and keeps the previous value.
                If Value >= 0 And Value < 2 ^ 3 - 1 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Decodes objValue most significant byte first. Example: {&amp;HFF, &amp;HFF, &amp;HFF,
        ''' &amp;HFF} reads as -1, which validate then rejects.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objValue(0)
                returnArray(2) = objValue(1)
                returnArray(1) = objValue(2)
                returnArray(0) = objValue(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Negative numbers are refused; every non-negative Integer fits in the four bytes.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    ' The reversed bytes go into the existing objValue array, high byte at index
                    ' 0.
                    objValue(0) = inputArray(3)
                    objValue(1) = inputArray(2)
                    objValue(2) = inputArray(1)
                    objValue(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Byte view sharing storage with objVal: after objVal is set to 1, this returns {0, 0, 0,
        ''' 1}.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return (objValue)
            End Get
            Set(ByVal Value() As Byte)
                ' Replacement must match the current length; the new array is kept by reference.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return (objAccess)
            End Get
            Set(ByVal Value As Byte)
                ' Every Byte value passes, so the exception branch is not reached through this
                ' setter.
                If Value >= 0 And Value < 2 ^ 8 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Example: objDefault {&amp;H01, 0, 0, 0} reads as 16777216.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objDefault(0)
                returnArray(2) = objDefault(1)
                returnArray(1) = objDefault(2)
                returnArray(0) = objDefault(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Same acceptance rule as objVal: non-negative Integers only.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    objDefault(0) = inputArray(3)
                    objDefault(1) = inputArray(2)
                    objDefault(2) = inputArray(1)
                    objDefault(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Hands out the default array itself.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return (objDefault)
            End Get
            Set(ByVal Value() As Byte)
                ' Length-checked replacement; a Nothing argument fails on .Length before the
                ' check.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns False for any negative raw value and for any scaled value above 999999999.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim tmpResult As Boolean

            Dim tmpArray() As Byte
            tmpArray = New Byte(3) {}
            tmpArray(3) = objValue(0)
            tmpArray(2) = objValue(1)
            tmpArray(1) = objValue(2)
            tmpArray(0) = objValue(3)
            ' Example: raw 999999999 passes at qualificator 0; raw 1000000000 fails at 0 but
            ' passes at 1 as 100000000.
            tmp = BitConverter.ToInt32(tmpArray, 0) / System.Math.Pow(10, objQualificator And &H7)

            If tmp >= 0 And tmp <= 999999999 Then
                tmpResult = True
            Else
                tmpResult = False
            End If

            Return (tmpResult)

            'tot_var_mon_bin
        End Function
    End Class
#End Region

#Region "Monitoring direction grouped "
    'tot_var_mong_bin
    Public Class Tot_Vme_g
        ''' <summary>
        ''' Identifier {2, 51}, second byte distinct from the other classes here.
        ''' </summary>
        Private objectId() As Byte = {2, 51}
        ''' <summary>
        ''' Zero until objQlf is called, meaning no scaling in validate.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Four value bytes, most significant first, initially all zero.
        ''' </summary>
        Private objValue() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Access byte, initially &amp;HF.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Four default bytes in the same order, initially all zero.
        ''' </summary>
        Private objDefault() As Byte = New Byte(3) {}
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
                ' Strict comparison with 7 limits the stored qualificator to 0..6.
                If Value >= 0 And Value < 2 ^ 3 - 1 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Example: {0, 0, &amp;H01, 0} reads as 256.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objValue(0)
                returnArray(2) = objValue(1)
                returnArray(1) = objValue(2)
                returnArray(0) = objValue(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Only negative input is refused; the bound of 2 ^ 32 can never be exceeded by an
                ' Integer.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    ' Written into the existing array, so references obtained from objValBytes
                    ' stay in step.
                    objValue(0) = inputArray(3)
                    objValue(1) = inputArray(2)
                    objValue(2) = inputArray(1)
                    objValue(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Shares the array with objVal; no copy is made on get or set.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return (objValue)
            End Get
            Set(ByVal Value() As Byte)
                ' Only an array of the current length, four bytes on a new instance, replaces the
                ' storage.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return (objAccess)
            End Get
            Set(ByVal Value As Byte)
                ' The check always holds for a Byte, so every value is stored.
                If Value >= 0 And Value < 2 ^ 8 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Big-endian decoding of the default, the same as for objVal.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objDefault(0)
                returnArray(2) = objDefault(1)
                returnArray(1) = objDefault(2)
                returnArray(0) = objDefault(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Example: setting 1000 stores {0, 0, &H03, &HE8} in objDefault.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    objDefault(0) = inputArray(3)
                    objDefault(1) = inputArray(2)
                    objDefault(2) = inputArray(1)
                    objDefault(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the stored default array without copying.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return (objDefault)
            End Get
            Set(ByVal Value() As Byte)
                ' Keeps the caller's array when the length matches; otherwise it throws and keeps
                ' the old one.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same range check as the other validate functions, scaled by this instance's
        ''' qualificator.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim tmpResult As Boolean

            Dim tmpArray() As Byte
            tmpArray = New Byte(3) {}
            tmpArray(3) = objValue(0)
            tmpArray(2) = objValue(1)
            tmpArray(1) = objValue(2)
            tmpArray(0) = objValue(3)
            ' Example: raw 2147483647 fails at qualificator 0 but gives 214748364.7 at
            ' qualificator 1 and passes.
            tmp = BitConverter.ToInt32(tmpArray, 0) / System.Math.Pow(10, objQualificator And &H7)

            If tmp >= 0 And tmp <= 999999999 Then
                tmpResult = True
            Else
                tmpResult = False
            End If

            Return (tmpResult)

            'tot_var_mong_bin
        End Function
    End Class
#End Region

#Region "Partial Monitoring direction totalizer"
    'tot_var_mon_part_bin
    Public Class Tot_Vme_pf
        ''' <summary>
        ''' Identifier {2, 54}, returned as the same array on every call.
        ''' </summary>
        Private objectId() As Byte = {2, 54}
        ''' <summary>
        ''' Initially 0, so validate uses the raw value unscaled.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Value bytes, high byte first, zero at construction.
        ''' </summary>
        Private objValue() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Access byte, &amp;HF at construction.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default bytes, high byte first, zero at construction.
        ''' </summary>
        Private objDefault() As Byte = New Byte(3) {}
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
                ' Values 0 to 6 are stored; larger bytes throw.
                If Value >= 0 And Value < 2 ^ 3 - 1 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Example: {&amp;H80, 0, 0, 0} reads as -2147483648, the most negative Int32.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objValue(0)
                returnArray(2) = objValue(1)
                returnArray(1) = objValue(2)
                returnArray(0) = objValue(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Refuses negative numbers and otherwise stores all four bytes high byte first.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    objValue(0) = inputArray(3)
                    objValue(1) = inputArray(2)
                    objValue(2) = inputArray(1)
                    objValue(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw value array, shared with objVal rather than copied.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return (objValue)
            End Get
            Set(ByVal Value() As Byte)
                ' Same-length replacement only; the old array is dropped in favour of the
                ' caller's.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return (objAccess)
            End Get
            Set(ByVal Value As Byte)
                ' Any Byte passes, so the access byte always takes the new value.
                If Value >= 0 And Value < 2 ^ 8 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Decodes the default bytes with objDefault(0) as the most significant byte.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objDefault(0)
                returnArray(2) = objDefault(1)
                returnArray(1) = objDefault(2)
                returnArray(0) = objDefault(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Non-negative defaults only. Example: 256 becomes {0, 0, &H01, 0}.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    objDefault(0) = inputArray(3)
                    objDefault(1) = inputArray(2)
                    objDefault(2) = inputArray(1)
                    objDefault(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Direct reference to the default array.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return (objDefault)
            End Get
            Set(ByVal Value() As Byte)
                ' Length must equal the current default's length, four for a new instance.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Scaled range check over objValue using objQualificator And &amp;H7 as the exponent.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim tmpResult As Boolean

            Dim tmpArray() As Byte
            tmpArray = New Byte(3) {}
            tmpArray(3) = objValue(0)
            tmpArray(2) = objValue(1)
            tmpArray(1) = objValue(2)
            tmpArray(0) = objValue(3)
            ' Example: raw 123456789 with qualificator 6 gives about 123.456789, which passes.
            tmp = BitConverter.ToInt32(tmpArray, 0) / System.Math.Pow(10, objQualificator And &H7)

            If tmp >= 0 And tmp <= 999999999 Then
                tmpResult = True
            Else
                tmpResult = False
            End If

            Return (tmpResult)

            'tot_var_mon_part_bin
        End Function
    End Class
#End Region

#Region "Monitoring direction totalizer with file1 F1"
    'tot_var_mon_bin_f1
    Public Class Tot_Vme_f1
        ''' <summary>
        ''' Identifier {2, 55}; only its second byte sets it apart from the neighbouring classes.
        ''' </summary>
        Private objectId() As Byte = {2, 55}
        ''' <summary>
        ''' Zero until set through objQlf.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Value storage, four bytes with the high byte first.
        ''' </summary>
        Private objValue() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Access byte with an initial value of &amp;HF.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default storage in the same four-byte layout.
        ''' </summary>
        Private objDefault() As Byte = New Byte(3) {}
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
                ' Only 0 through 6 are accepted.
                If Value >= 0 And Value < 2 ^ 3 - 1 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Reverses the stored bytes before ToInt32. Example: {0, &amp;H01, 0, 0} reads as 65536.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objValue(0)
                returnArray(2) = objValue(1)
                returnArray(1) = objValue(2)
                returnArray(0) = objValue(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Negative values throw; the rest are stored.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    ' Index 0 receives the most significant byte, matching the layout the getter
                    ' expects.
                    objValue(0) = inputArray(3)
                    objValue(1) = inputArray(2)
                    objValue(2) = inputArray(1)
                    objValue(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same array that objVal reads and writes.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return (objValue)
            End Get
            Set(ByVal Value() As Byte)
                ' The caller's array is kept when its length matches; a Nothing argument fails on
                ' .Length before the comparison.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return (objAccess)
            End Get
            Set(ByVal Value As Byte)
                ' Every Byte satisfies this range.
                If Value >= 0 And Value < 2 ^ 8 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Default decoded high byte first, like objVal.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objDefault(0)
                returnArray(2) = objDefault(1)
                returnArray(1) = objDefault(2)
                returnArray(0) = objDefault(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Only non-negative defaults are stored.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    objDefault(0) = inputArray(3)
                    objDefault(1) = inputArray(2)
                    objDefault(2) = inputArray(1)
                    objDefault(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the default array itself.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return (objDefault)
            End Get
            Set(ByVal Value() As Byte)
                ' Length-checked replacement of the default array.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' True when the raw value divided by 10 to the power of the qualificator's low three bits
        ''' is within 0..999999999.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim tmpResult As Boolean

            Dim tmpArray() As Byte
            tmpArray = New Byte(3) {}
            tmpArray(3) = objValue(0)
            tmpArray(2) = objValue(1)
            tmpArray(1) = objValue(2)
            tmpArray(0) = objValue(3)
            ' Example: raw 12345 with qualificator 2 gives 123.45 and passes.
            tmp = BitConverter.ToInt32(tmpArray, 0) / System.Math.Pow(10, objQualificator And &H7)

            If tmp >= 0 And tmp <= 999999999 Then
                tmpResult = True
            Else
                tmpResult = False
            End If

            Return (tmpResult)

            'tot_var_mon_bin_f1
        End Function
    End Class
#End Region

#Region "Monitoring direction totalizer with file2 F2"
    'tot_var_mon_bin_f2
    Public Class Tot_Vme_f2
        ''' <summary>
        ''' Identifier {2, 56}.
        ''' </summary>
        Private objectId() As Byte = {2, 56}
        ''' <summary>
        ''' Starts at 0, meaning validate does not scale the value.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Value bytes, high byte first, zero initially.
        ''' </summary>
        Private objValue() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Initial access byte &amp;HF.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default bytes, high byte first, zero initially.
        ''' </summary>
        Private objDefault() As Byte = New Byte(3) {}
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
                ' Accepted range 0..6; the error uses the qualificator message.
                If Value >= 0 And Value < 2 ^ 3 - 1 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Example: {&amp;H3B, &amp;H9A, &amp;HC9, &amp;HFF} reads as 999999999.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objValue(0)
                returnArray(2) = objValue(1)
                returnArray(1) = objValue(2)
                returnArray(0) = objValue(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Non-negative values only.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    ' Overwrites the existing array in place, high byte first.
                    objValue(0) = inputArray(3)
                    objValue(1) = inputArray(2)
                    objValue(2) = inputArray(1)
                    objValue(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returned and replaced by reference.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return (objValue)
            End Get
            Set(ByVal Value() As Byte)
                ' A same-length array becomes the storage.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return (objAccess)
            End Get
            Set(ByVal Value As Byte)
                ' Any Byte is stored.
                If Value >= 0 And Value < 2 ^ 8 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Default decoded as a big-endian Int32.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objDefault(0)
                returnArray(2) = objDefault(1)
                returnArray(1) = objDefault(2)
                returnArray(0) = objDefault(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Negative defaults throw.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    objDefault(0) = inputArray(3)
                    objDefault(1) = inputArray(2)
                    objDefault(2) = inputArray(1)
                    objDefault(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Default array without copying.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return (objDefault)
            End Get
            Set(ByVal Value() As Byte)
                ' Replacement needs a matching length.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same check as the other classes: scaled raw value inside 0..999999999.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim tmpResult As Boolean

            Dim tmpArray() As Byte
            tmpArray = New Byte(3) {}
            tmpArray(3) = objValue(0)
            tmpArray(2) = objValue(1)
            tmpArray(1) = objValue(2)
            tmpArray(0) = objValue(3)
            ' Example: raw 999999999 passes at qualificator 0, the largest raw value accepted
            ' unscaled.
            tmp = BitConverter.ToInt32(tmpArray, 0) / System.Math.Pow(10, objQualificator And &H7)

            If tmp >= 0 And tmp <= 999999999 Then
                tmpResult = True
            Else
                tmpResult = False
            End If

            Return (tmpResult)

            'tot_var_mon_bin_f2
        End Function
    End Class
#End Region

#Region "Monitoring direction totalizer with file3 F3"
    'tot_var_mon_bin_f3
    Public Class Tot_Vme_f3
        ''' <summary>
        ''' Identifier {2, 57}.
        ''' </summary>
        Private objectId() As Byte = {2, 57}
        ''' <summary>
        ''' Zero until objQlf sets it.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Value bytes, high byte first, zero-filled.
        ''' </summary>
        Private objValue() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Access byte, &amp;HF by default.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default bytes, high byte first, zero-filled.
        ''' </summary>
        Private objDefault() As Byte = New Byte(3) {}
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
                ' Stores 0..6, throws otherwise.
                If Value >= 0 And Value < 2 ^ 3 - 1 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Big-endian read of objValue into a signed Int32.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objValue(0)
                returnArray(2) = objValue(1)
                returnArray(1) = objValue(2)
                returnArray(0) = objValue(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Only negative Integers are refused.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    ' Bytes written most significant first into the current array.
                    objValue(0) = inputArray(3)
                    objValue(1) = inputArray(2)
                    objValue(2) = inputArray(1)
                    objValue(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Shared value array.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return (objValue)
            End Get
            Set(ByVal Value() As Byte)
                ' Equal length required for replacement.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return (objAccess)
            End Get
            Set(ByVal Value As Byte)
                ' Always true for a Byte.
                If Value >= 0 And Value < 2 ^ 8 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Big-endian read of the default bytes.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objDefault(0)
                returnArray(2) = objDefault(1)
                returnArray(1) = objDefault(2)
                returnArray(0) = objDefault(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Only non-negative defaults are accepted.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    objDefault(0) = inputArray(3)
                    objDefault(1) = inputArray(2)
                    objDefault(2) = inputArray(1)
                    objDefault(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Direct default array.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return (objDefault)
            End Get
            Set(ByVal Value() As Byte)
                ' Equal length required.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Range check on the scaled value, as in the other classes.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim tmpResult As Boolean

            Dim tmpArray() As Byte
            tmpArray = New Byte(3) {}
            tmpArray(3) = objValue(0)
            tmpArray(2) = objValue(1)
            tmpArray(1) = objValue(2)
            tmpArray(0) = objValue(3)
            ' Example: raw 1500000000 fails at qualificator 0 and passes at qualificator 1 as
            ' 150000000.
            tmp = BitConverter.ToInt32(tmpArray, 0) / System.Math.Pow(10, objQualificator And &H7)

            If tmp >= 0 And tmp <= 999999999 Then
                tmpResult = True
            Else
                tmpResult = False
            End If

            Return (tmpResult)

            'tot_var_mon_bin_f3
        End Function
    End Class
#End Region

#Region "Monitoring direction totalizer file 1 partially F1pf"
    'tot_var_mon_part_bin_f1
    Public Class Tot_Vme_pf_f1
        ''' <summary>
        ''' Identifier {2, 58}.
        ''' </summary>
        Private objectId() As Byte = {2, 58}
        ''' <summary>
        ''' Zero until objQlf stores 0..6.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Value bytes, high byte first.
        ''' </summary>
        Private objValue() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Access byte, initially &amp;HF.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default bytes, high byte first.
        ''' </summary>
        Private objDefault() As Byte = New Byte(3) {}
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
                ' Qualificator must be 0..6.
                If Value >= 0 And Value < 2 ^ 3 - 1 Then
                    objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Decodes objValue with index 0 as the high byte.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objValue(0)
                returnArray(2) = objValue(1)
                returnArray(1) = objValue(2)
                returnArray(0) = objValue(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Negative values are refused.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    ' Written high byte first into the existing array.
                    objValue(0) = inputArray(3)
                    objValue(1) = inputArray(2)
                    objValue(2) = inputArray(1)
                    objValue(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Value array shared with objVal.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return (objValue)
            End Get
            Set(ByVal Value() As Byte)
                ' Length must match the current array.
                If Value.Length = objValue.Length Then
                    objValue = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return (objAccess)
            End Get
            Set(ByVal Value As Byte)
                ' Every Byte passes.
                If Value >= 0 And Value < 2 ^ 8 Then
                    objAccess = Value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Default decoded the same way as objVal.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim returnArray() As Byte
                returnArray = New Byte(3) {}

                returnArray(3) = objDefault(0)
                returnArray(2) = objDefault(1)
                returnArray(1) = objDefault(2)
                returnArray(0) = objDefault(3)

                Return (BitConverter.ToInt32(returnArray, 0))

            End Get
            Set(ByVal Value As Integer)
                ' Non-negative defaults only.
                If Value >= 0 And Value < 2 ^ 32 Then
                    Dim inputArray() As Byte
                    inputArray = BitConverter.GetBytes(Value)
                    objDefault(0) = inputArray(3)
                    objDefault(1) = inputArray(2)
                    objDefault(2) = inputArray(1)
                    objDefault(3) = inputArray(0)

                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Default array by reference.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return (objDefault)
            End Get
            Set(ByVal Value() As Byte)
                ' Same-length replacement only.
                If Value.Length = objDefault.Length Then
                    objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Scaled range check on objValue.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim tmpResult As Boolean

            Dim tmpArray() As Byte
            tmpArray = New Byte(3) {}
            tmpArray(3) = objValue(0)
            tmpArray(2) = objValue(1)
            tmpArray(1) = objValue(2)
            tmpArray(0) = objValue(3)
            ' Example: raw 700 with qualificator 2 gives 7.0, which passes.
            tmp = BitConverter.ToInt32(tmpArray, 0) / System.Math.Pow(10, objQualificator And &H7)

            If tmp >= 0 And tmp <= 999999999 Then
                tmpResult = True
            Else
                tmpResult = False
            End If

            Return (tmpResult)

            'tot_var_mon_part_bin_f1
        End Function
    End Class
#End Region

#Region "Monitoring direction totalizer file 2 partially F2pf"
    'tot_var_mon_part_bin_f2
    Partial Public Class Tot_Vme_pf_f2
        ''' <summary>
        ''' Identifier {2, 59}, the highest second byte among the classes here.
        ''' </summary>
        Private objectId() As Byte = {2, 59}
        ''' <summary>
        ''' Qualificator, zero at construction.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Value bytes, four bytes high byte first, zero at construction.
        ''' </summary>
        Private objValue() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Access byte, &amp;HF at construction, like every other class here that sets one.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default bytes, same layout, zero at construction.
        ''' </summary>
        Private objDefault() As Byte = New Byte(3) {}
        ''' <summary>
        ''' Returns the identifier array itself rather than a copy.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
    End Class
#End Region

#End Region

End Class
