' Defines nested classes of clsCtrObj, each modelling one addressed meter object as a two-byte
' identifier, a qualificator byte, a value byte array, an access byte and a default byte array
' laid out like the value. The numeric part of the value and the default is kept most significant
' byte first, in three or four bytes. The Integer properties convert it through BitConverter by
' reversing the bytes into a scratch array, and their setters do the reverse after a range check,
' throwing ApplicationException with shared message constants when the check fails. Any bytes
' after the number hold day, hour or minute stamps, each with its own range-checked accessor. The
' Bytes properties swap whole arrays without checking their contents, while validate scales the
' stored number by a power of ten taken from the qualificator and checks it, plus any stamp bytes,
' against a bound set by each class.
Imports System.math

Partial Public Class clsCtrObj

    'CONTATORE DEFINES 

    ' quantita' di misura obbligatoria (SDIEC 20 addr. 1-140)
    Partial Public Class Qcm_max_m

        ''' <summary>
        ''' Reads and writes the 24-bit default number kept in objDefault(0..2), most significant
        ''' byte first; bytes 3 to 5 carry day, hour and minute and are handled by their own
        ''' properties.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                ' data(3) is never assigned and stays zero, so the sign bit is clear and the
                ' result always lies in 0..16777215.
                Dim data(3) As Byte
                data(2) = objDefault(0)
                data(1) = objDefault(1)
                data(0) = objDefault(2)

                ' BitConverter reads host byte order; the reversal above turns the stored
                ' high-first bytes into the low-first layout of a little-endian host, e.g.
                ' objDefault {&H01,&H11,&H70} gives 70000.
                objDef = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' 2^24 is a Double, so this accepts 0..16777215 and refuses negatives and anything
                ' needing a fourth byte; VB And evaluates both comparisons.
                If (value >= 0 And value < 2 ^ 24) Then
                    Dim t() As Byte
                    ' GetBytes returns the low byte first on a little-endian host; t(3) is dropped
                    ' because the range check guarantees it is zero.
                    t = BitConverter.GetBytes(value)
                    ' Example: 70000 is &H011170, t = {&H70,&H11,&H01,0}, so objDefault(0..2)
                    ' becomes {&H01,&H11,&H70}.
                    objDefault(0) = t(2)
                    objDefault(1) = t(1)
                    objDefault(2) = t(0)
                Else
                    ' On failure nothing has been written, so the previous default stays intact.
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Day stamp of the default, byte 3; the setter accepts 1..31 for any month, with no check
        ''' against the month's real length.
        ''' </summary>
        Public Property objDefDay() As Integer
            Get
                objDefDay = objDefault(3)
            End Get
            Set(ByVal value As Integer)
                ' Zero is refused for the day, unlike the hour and minute setters, which accept 0.
                If (value > 0 And value < 32) Then
                    ' The Integer is narrowed into a Byte; the range check above ensures it fits.
                    objDefault(3) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Hour stamp of the default, byte 4, kept within 0..23.
        ''' </summary>
        Public Property objDefHour() As Integer
            Get
                objDefHour = objDefault(4)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 24) Then
                    objDefault(4) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Minute stamp of the default, byte 5, kept within 0..59.
        ''' </summary>
        Public Property objDefMinute() As Integer
            Get
                objDefMinute = objDefault(5)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 60) Then
                    objDefault(5) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' The getter hands out the internal array itself, so a caller writing into it changes the
        ''' default directly; the setter keeps the passed array rather than a copy.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal value As Byte())
                ' Only the length is checked, so any byte content, including out-of-range day,
                ' hour or minute, is accepted; a Nothing argument fails here with
                ' NullReferenceException.
                If (value.Length = objDefault.Length) Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns True only when the scaled value and the day, hour and minute stamps in objValue
        ''' are all in range; it checks the value array, not the default.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            ' Same high-first to low-first rebuild as the getters, with data(3) left zero so the
            ' raw number is 0..16777215.
            Dim data(3) As Byte
            data(2) = objValue(0)
            data(1) = objValue(1)
            data(0) = objValue(2)


            ' The qualificator's low three bits choose the divisor 10^0..10^7; e.g. raw 1234567
            ' with qualificator 2 gives 12345.67.
            tmp = BitConverter.ToInt32(data, 0) / 10 ^ (objQualificator And 7)

            ' The scaled value must not exceed 99999, the day must be 1..31, hour 0..23, minute
            ' 0..59; the >= 0 tests on Byte elements always hold. Example: 12345.67 with day 15,
            ' hour 6, minute 0 passes, while raw 1234567 with qualificator 0 fails on the bound.
            If (tmp >= 0 And tmp <= 99999 And objValue(3) < 32 And objValue(4) < 24 And objValue(5) < 60 And objValue(3) >= 1 And objValue(4) >= 0 And objValue(5) >= 0) = True Then Return True
            Return False
        End Function
    End Class

    ' quantita' di misura programmabile al termine del giorno di gas (SDIEC 20 addr. 1-163)
    Public Class Qcb_max_g

        ''' <summary>
        ''' Identifier bytes 1 and &amp;HA3 (163), matching the address in the heading comment;
        ''' objId exposes this array.
        ''' </summary>
        Private objectId() As Byte = {&H1, &HA3}
        ''' <summary>
        ''' Starts at 0, so until objQlf is set validate divides by 10^0 = 1.
        ''' </summary>
        Private objQualificator As Byte
        ''' <summary>
        ''' Five bytes: 0..2 hold the 24-bit number, 3 the hour, 4 the minute; unlike Qcm_max_m
        ''' there is no day byte.
        ''' </summary>
        Private objValue(4) As Byte
        ''' <summary>
        ''' Initial access byte; objAcc can replace it with any byte.
        ''' </summary>
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Same five-byte layout as objValue, all zero until set.
        ''' </summary>
        Private objDefault(4) As Byte


        ''' <summary>
        ''' Returns the identifier array by reference, so writes into the result alter the
        ''' identifier.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal value As Byte)
                ' For a Byte the >= 0 test always holds, so the accepted range is 0..6; 7 is
                ' refused even though validate masks with 7.
                If (value >= 0 And value < 7) Then
                    objQualificator = value
                Else
                    ' CTR_error_Qualificator_not_allowed is a separate message from the value
                    ' errors, so callers can tell the two failures apart.
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Converts objValue(0..2), high byte first, to an Integer in 0..16777215 and back; the
        ''' hour and minute bytes are left untouched by both directions.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim data(3) As Byte
                data(2) = objValue(0)
                data(1) = objValue(1)
                data(0) = objValue(2)

                objVal = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 0..16777215; anything needing a fourth byte or negative is refused
                ' before any byte is written.
                If (value >= 0 And value < 2 ^ 24) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    ' Only t(0..2) are kept, written in reverse so the most significant byte lands
                    ' at index 0.
                    objValue(0) = t(2)
                    objValue(1) = t(1)
                    objValue(2) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Hour stamp at objValue(3), accepted within 0..23.
        ''' </summary>
        Public Property objValHour() As Integer
            Get
                objValHour = objValue(3)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 24) Then
                    objValue(3) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Minute stamp at objValue(4), accepted within 0..59.
        ''' </summary>
        Public Property objValMinute() As Integer
            Get
                objValMinute = objValue(4)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 60) Then
                    objValue(4) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Exposes and replaces the whole five-byte value array by reference; replacement checks
        ''' only the length, so validate is the check that covers its contents.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objValue.Length) Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' value is a Byte, so 0..255 always holds and the Else branch cannot be reached; every
        ''' byte is stored.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value < 256) Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same 24-bit, high-first encoding as objVal, applied to objDefault(0..2).
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim data(3) As Byte
                data(2) = objDefault(0)
                data(1) = objDefault(1)
                data(0) = objDefault(2)

                objDef = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same 0..16777215 limit as objVal; a refused value leaves objDefault unchanged.
                If (value >= 0 And value < 2 ^ 24) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objDefault(0) = t(2)
                    objDefault(1) = t(1)
                    objDefault(2) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Hour stamp of the default at objDefault(3), mirroring objValHour.
        ''' </summary>
        Public Property objDefHour() As Integer
            Get
                objDefHour = objDefault(3)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 24) Then
                    objDefault(3) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Minute stamp of the default at objDefault(4), mirroring objValMinute.
        ''' </summary>
        Public Property objDefMinute() As Integer
            Get
                objDefMinute = objDefault(4)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 60) Then
                    objDefault(4) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Length must stay five; content is taken as is, and the internal array is shared with the
        ''' caller.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objDefault.Length) Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same scaling as Qcm_max_m.validate but with no day byte and a bound ten times larger.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim data(3) As Byte
            data(2) = objValue(0)
            data(1) = objValue(1)
            data(0) = objValue(2)


            ' Example: raw 16777215 with qualificator 0 gives 16777215, above the bound; with
            ' qualificator 2 it gives 167772.15, within it.
            tmp = BitConverter.ToInt32(data, 0) / 10 ^ (objQualificator And 7)
            ' The scaled value must be 0..999999, the hour 0..23 and the minute 0..59; the Byte >=
            ' 0 terms always hold.
            If (tmp >= 0 And tmp <= 999999 And objValue(3) < 24 And objValue(4) < 60 And objValue(3) >= 0 And objValue(4) >= 0) = True Then Return True

            Return False
        End Function
    End Class

    ' quantita' di misura programmabile al termine del mese o al termine del periodo di autoaggiornamento (SDIEC 20 addr. 1-164)
    Public Class Qcb_max_m
        ''' <summary>
        ''' Identifier bytes 1 and &amp;HA4 (164), matching the heading comment's address.
        ''' </summary>
        Private objectId() As Byte = {&H1, &HA4}
        Private objQualificator As Byte
        ''' <summary>
        ''' Six bytes: 0..2 the 24-bit number, 3 the day, 4 the hour, 5 the minute.
        ''' </summary>
        Private objValue(5) As Byte

        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Default with the same six-byte layout as objValue, zero until set.
        ''' </summary>
        Private objDefault(5) As Byte


        ''' <summary>
        ''' Returns the identifier array by reference.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Accepts 0..6, which caps the validate divisor at 10^6 when set through this
                ' property.
                If (value >= 0 And value < 7) Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Builds the 24-bit number from objValue(0..2) with data(3) zero, so the result is never
        ''' negative.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim data(3) As Byte
                data(2) = objValue(0)
                data(1) = objValue(1)
                data(0) = objValue(2)

                objVal = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same 0..16777215 limit; bytes 3..5 are not touched.
                If (value >= 0 And value < 2 ^ 24) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objValue(0) = t(2)
                    objValue(1) = t(1)
                    objValue(2) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Day stamp at objValue(3); 1..31 accepted, 0 refused.
        ''' </summary>
        Public Property objValDay() As Integer
            Get
                objValDay = objValue(3)
            End Get
            Set(ByVal value As Integer)
                If (value > 0 And value < 32) Then
                    objValue(3) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Hour stamp at objValue(4), 0..23.
        ''' </summary>
        Public Property objValHour() As Integer
            Get
                objValHour = objValue(4)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 24) Then
                    objValue(4) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Minute stamp at objValue(5), 0..59.
        ''' </summary>
        Public Property objValMinute() As Integer
            Get
                objValMinute = objValue(5)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 60) Then
                    objValue(5) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Replacing the array must keep six bytes; no check of the day, hour or minute inside it.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objValue.Length) Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal value As Byte)
                ' Any Byte is within 0..255, so the access byte is always stored.
                If (value >= 0 And value < 256) Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default number in objDefault(0..2), using the same reversal as objVal.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim data(3) As Byte
                data(2) = objDefault(0)
                data(1) = objDefault(1)
                data(0) = objDefault(2)

                objDef = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 2 ^ 24) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objDefault(0) = t(2)
                    objDefault(1) = t(1)
                    objDefault(2) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Day stamp of the default at objDefault(3), 1..31.
        ''' </summary>
        Public Property objDefDay() As Integer
            Get
                objDefDay = objDefault(3)
            End Get
            Set(ByVal value As Integer)
                If (value > 0 And value < 32) Then
                    objDefault(3) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Hour stamp of the default at objDefault(4), 0..23.
        ''' </summary>
        Public Property objDefHour() As Integer
            Get
                objDefHour = objDefault(4)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 24) Then
                    objDefault(4) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Minute stamp of the default at objDefault(5), 0..59.
        ''' </summary>
        Public Property objDefMinute() As Integer
            Get
                objDefMinute = objDefault(5)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 60) Then
                    objDefault(5) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Shares the internal default array with the caller and replaces it only with one of equal
        ''' length.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objDefault.Length) Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Combines the 999999 bound of Qcb_max_g with the day check of Qcm_max_m over the six-byte
        ''' value.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim data(3) As Byte
            data(2) = objValue(0)
            data(1) = objValue(1)
            data(0) = objValue(2)


            ' Divisor is 10^(qualificator And 7); e.g. raw 500000 with qualificator 1 gives 50000.
            tmp = BitConverter.ToInt32(data, 0) / 10 ^ (objQualificator And 7)
            ' Passes when 0 <= scaled <= 999999, day 1..31, hour 0..23, minute 0..59; a value
            ' array with day 0 fails even if every other part is in range.
            If (tmp >= 0 And tmp <= 999999 And objValue(3) < 32 And objValue(4) < 24 And objValue(5) < 60 And objValue(3) >= 1 And objValue(4) >= 0 And objValue(5) >= 0) = True Then Return True

            Return False
        End Function
    End Class

    ''' <summary>
    '''  Nominal maximum flow
    ''' </summary>
    ''' <remarks>1-196</remarks>
    Public Class Qnom_max
        ''' <summary>
        ''' Identifier bytes 1 and &amp;HC4 (196), matching the remarks tag above.
        ''' </summary>
        Private objectId() As Byte = {&H1, &HC4}
        Private objQualificator As Byte
        ''' <summary>
        ''' Three bytes holding only the 24-bit number, with no time stamp.
        ''' </summary>
        Private objValue(2) As Byte
        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Unlike the other classes, the default starts non-zero; objDef reads these three bytes
        ''' high-first as one number.
        ''' </summary>
        Private objDefault() As Byte = {&HF, &H42, &H40}


        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        ''' <summary>
        ''' Same qualificator handling as the other classes: 0..6 through this setter.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value < 7) Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads objValue(0..2) as a non-negative 24-bit number; since the array has exactly three
        ''' bytes, objValBytes and objVal cover the same data.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim data(3) As Byte
                data(2) = objValue(0)
                data(1) = objValue(1)
                data(0) = objValue(2)

                objVal = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 0..16777215; outside that range the stored bytes are left as they were.
                If (value >= 0 And value < 2 ^ 24) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objValue(0) = t(2)
                    objValue(1) = t(1)
                    objValue(2) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Length check keeps the array at three bytes, so objVal always has its three bytes to
        ''' read.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objValue.Length) Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal value As Byte)
                ' The Byte range check always holds, so every value is stored.
                If (value >= 0 And value < 256) Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Writing through objDef changes the initialised array in place; objDefBytes can replace
        ''' it instead.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim data(3) As Byte
                data(2) = objDefault(0)
                data(1) = objDefault(1)
                data(0) = objDefault(2)

                objDef = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                If (value >= 0 And value < 2 ^ 24) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objDefault(0) = t(2)
                    objDefault(1) = t(1)
                    objDefault(2) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns and accepts the default array by reference; a three-byte array is required.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objDefault.Length) Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' With no stamp bytes, the only check is on the scaled number.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim data(3) As Byte
            data(2) = objValue(0)
            data(1) = objValue(1)
            data(0) = objValue(2)


            ' The scaled value is at most 16777215, so with qualificator 0 any raw above 999999
            ' fails, while qualificator 2 or more always passes.
            tmp = BitConverter.ToInt32(data, 0) / 10 ^ (objQualificator And 7)
            ' Returns True for 0 <= scaled <= 999999.
            If (tmp >= 0 And tmp <= 999999) = True Then Return True

            Return False
        End Function
    End Class


    ''' <summary>
    ''' Totalizzatori separati  per grandezze di misura (SDIEC 20 addr. 2-0)
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Tot_Vm
        ''' <summary>
        ''' Identifier bytes 2 and 0, the first of the totaliser addresses in group 2.
        ''' </summary>
        Private objectId() As Byte = {&H2, &H0}
        Private objQualificator As Byte
        ''' <summary>
        ''' Four bytes holding a full 32-bit number, most significant byte first, with no stamp
        ''' bytes.
        ''' </summary>
        Private objValue(3) As Byte

        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Four-byte default in the same layout, zero until set.
        ''' </summary>
        Private objDefault(3) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal value As Byte)
                If (value >= 0 And value < 7) Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads all four bytes reversed into data; if objValue(0) is &amp;H80 or more, the result
        ''' is negative, e.g. {&amp;H80,0,0,0} gives Integer.MinValue.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim data(3) As Byte
                data(3) = objValue(0)
                data(2) = objValue(1)
                data(1) = objValue(2)
                data(0) = objValue(3)

                objVal = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' An Integer never reaches 2^32, so only the >= 0 test matters and 0..2147483647
                ' is accepted.
                If (value >= 0 And value < 2 ^ 32) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    ' Example: 305419896 is &H12345678, stored as objValue {&H12,&H34,&H56,&H78};
                    ' all four bytes of t are kept.
                    objValue(0) = t(3)
                    objValue(1) = t(2)
                    objValue(2) = t(1)
                    objValue(3) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Four-byte array, exchanged by reference; any content of the right length is accepted,
        ''' including a top byte that makes objVal negative.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objValue.Length) Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal value As Byte)
                ' Any Byte passes the range check, so the setter always stores the value.
                If (value >= 0 And value < 256) Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same four-byte reversal as objVal, applied to objDefault; negative for a top byte of
        ''' &amp;H80 or more.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim data(3) As Byte
                data(3) = objDefault(0)
                data(2) = objDefault(1)
                data(1) = objDefault(2)
                data(0) = objDefault(3)

                objDef = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 0..2147483647; negatives are refused with no byte written.
                If (value >= 0 And value < 2 ^ 32) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objDefault(0) = t(3)
                    objDefault(1) = t(2)
                    objDefault(2) = t(1)
                    objDefault(3) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Replaces the default only with another four-byte array.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objDefault.Length) Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Rejects both scaled values above 999999999 and raw numbers made negative by a high top
        ''' byte.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim data(3) As Byte
            data(3) = objValue(0)
            data(2) = objValue(1)
            data(1) = objValue(2)
            data(0) = objValue(3)


            ' Example: raw 1500000000 with qualificator 0 exceeds the bound; with qualificator 1
            ' it is 150000000 and passes.
            tmp = BitConverter.ToInt32(data, 0) / 10 ^ (objQualificator And 7)

            ' The tmp >= 0 test is what catches byte arrays whose top byte sets the sign bit.
            If (tmp >= 0 And tmp <= 999999999) = True Then Return True
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Totalizzatore dei volumi convertiti negli stati di riferimento con gas in ingresso / Totalizzatore dei volumi convertiti negli stati di base con prodotto in ingresso (SDIEC 20 addr. 2-3)
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Tot_Vm_g
        ''' <summary>
        ''' Identifier bytes 2 and 3, matching the heading's address 2-3; otherwise the class
        ''' follows Tot_Vm exactly.
        ''' </summary>
        Private objectId() As Byte = {&H2, &H3}
        Private objQualificator As Byte
        ''' <summary>
        ''' Four-byte number, high byte first.
        ''' </summary>
        Private objValue(3) As Byte

        Private objAccess As Byte = &HF
        Private objDefault(3) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal value As Byte)
                ' 0..6 accepted; the qualificator only matters to validate.
                If (value >= 0 And value < 7) Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Four-byte high-first decode; a top byte of &amp;H80 or more yields a negative Integer.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim data(3) As Byte
                data(3) = objValue(0)
                data(2) = objValue(1)
                data(1) = objValue(2)
                data(0) = objValue(3)

                objVal = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Only negatives are refused, because no Integer reaches 2^32.
                If (value >= 0 And value < 2 ^ 32) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objValue(0) = t(3)
                    objValue(1) = t(2)
                    objValue(2) = t(1)
                    objValue(3) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Shares the value array with the caller; length must remain four.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objValue.Length) Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal value As Byte)
                ' Always stores the value, since a Byte cannot leave 0..255.
                If (value >= 0 And value < 256) Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default decoded with the same four-byte reversal.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim data(3) As Byte
                data(3) = objDefault(0)
                data(2) = objDefault(1)
                data(1) = objDefault(2)
                data(0) = objDefault(3)

                objDef = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Same limits as objVal; on refusal the default is unchanged.
                If (value >= 0 And value < 2 ^ 32) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objDefault(0) = t(3)
                    objDefault(1) = t(2)
                    objDefault(2) = t(1)
                    objDefault(3) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Four-byte default, exchanged by reference.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objDefault.Length) Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same check as Tot_Vm.validate: 0 &lt;= raw / 10^(qualificator And 7) &lt;= 999999999.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim data(3) As Byte
            data(3) = objValue(0)
            data(2) = objValue(1)
            data(1) = objValue(2)
            data(0) = objValue(3)


            ' Example: raw 2000000000 with qualificator 3 gives 2000000, which passes.
            tmp = BitConverter.ToInt32(data, 0) / 10 ^ (objQualificator And 7)

            If (tmp >= 0 And tmp <= 999999999) = True Then Return True
            Return False
        End Function
    End Class

    ' Totalizzatore al termine del mese dei volumi convertiti negli stati di base con gas in ingresso (SDIEC 20 addr. 2-6)
    Public Class Tot_Vm_pf
        ''' <summary>
        ''' Identifier bytes 2 and 6, matching the heading's address 2-6.
        ''' </summary>
        Private objectId() As Byte = {&H2, &H6}
        Private objQualificator As Byte
        ''' <summary>
        ''' Four bytes, most significant first, as in the other totalisers.
        ''' </summary>
        Private objValue(3) As Byte

        Private objAccess As Byte = &HF
        Private objDefault(3) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Refuses 7 and above.
                If (value >= 0 And value < 7) Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decodes objValue to an Integer; negative when the top stored byte is &amp;H80 or more.
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim data(3) As Byte
                data(3) = objValue(0)
                data(2) = objValue(1)
                data(1) = objValue(2)
                data(0) = objValue(3)

                objVal = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Accepts 0..2147483647 and writes all four bytes.
                If (value >= 0 And value < 2 ^ 32) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objValue(0) = t(3)
                    objValue(1) = t(2)
                    objValue(2) = t(1)
                    objValue(3) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Length-checked swap of the whole value array; contents are not inspected.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objValue.Length) Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal value As Byte)
                ' Every Byte passes, so the access byte is always replaced.
                If (value >= 0 And value < 256) Then
                    objAccess = value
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
                Dim data(3) As Byte
                data(3) = objDefault(0)
                data(2) = objDefault(1)
                data(1) = objDefault(2)
                data(0) = objDefault(3)

                objDef = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Negatives are refused; all other Integers fit in four bytes.
                If (value >= 0 And value < 2 ^ 32) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objDefault(0) = t(3)
                    objDefault(1) = t(2)
                    objDefault(2) = t(1)
                    objDefault(3) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Default array exchanged by reference, four bytes required.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objDefault.Length) Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Fails for negative raw numbers and for scaled values above 999999999.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim data(3) As Byte
            data(3) = objValue(0)
            data(2) = objValue(1)
            data(1) = objValue(2)
            data(0) = objValue(3)


            ' Example: raw 999999999 passes at any qualificator, while raw 1000000000 needs a
            ' qualificator of at least 1.
            tmp = BitConverter.ToInt32(data, 0) / 10 ^ (objQualificator And 7)

            If (tmp >= 0 And tmp <= 999999999) = True Then Return True
            Return False
        End Function
    End Class

    ' 2-16	Total of base conditions volumes with liquid input
    Public Class Tot_Vb
        ''' <summary>
        ''' Identifier bytes 2 and &amp;H10 (16), matching the heading's address 2-16.
        ''' </summary>
        Private objectId() As Byte = {&H2, &H10}
        Private objQualificator As Byte
        ''' <summary>
        ''' Four-byte high-first number, the same width as the other group 2 totalisers.
        ''' </summary>
        Private objValue(3) As Byte

        Private objAccess As Byte = &HF
        Private objDefault(3) As Byte

        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal value As Byte)
                ' 0..6 accepted, as in every class here.
                If (value >= 0 And value < 7) Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Four-byte decode; the sign follows the top bit of objValue(0).
        ''' </summary>
        Public Property objVal() As Integer
            Get
                Dim data(3) As Byte
                data(3) = objValue(0)
                data(2) = objValue(1)
                data(1) = objValue(2)
                data(0) = objValue(3)

                objVal = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Only the >= 0 test can fail for an Integer argument.
                If (value >= 0 And value < 2 ^ 32) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objValue(0) = t(3)
                    objValue(1) = t(2)
                    objValue(2) = t(1)
                    objValue(3) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Replaces the value array only with another four-byte array, sharing it with the caller.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                objValBytes = objValue
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objValue.Length) Then
                    objValue = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        Public Property objAcc() As Byte
            Get
                objAcc = objAccess
            End Get
            Set(ByVal value As Byte)
                ' Always true for a Byte, so the access byte is always stored.
                If (value >= 0 And value < 256) Then
                    objAccess = value
                Else
                    Throw New ApplicationException(CTR_error_access_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads objDefault with the same reversal as objVal.
        ''' </summary>
        Public Property objDef() As Integer
            Get
                Dim data(3) As Byte
                data(3) = objDefault(0)
                data(2) = objDefault(1)
                data(1) = objDefault(2)
                data(0) = objDefault(3)

                objDef = BitConverter.ToInt32(data, 0)
            End Get
            Set(ByVal value As Integer)
                ' Writes all four bytes of a non-negative Integer, high byte first.
                If (value >= 0 And value < 2 ^ 32) Then
                    Dim t() As Byte
                    t = BitConverter.GetBytes(value)
                    objDefault(0) = t(3)
                    objDefault(1) = t(2)
                    objDefault(2) = t(1)
                    objDefault(3) = t(0)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Four-byte default array exchanged by reference.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                objDefBytes = objDefault
            End Get
            Set(ByVal value As Byte())
                If (value.Length = objDefault.Length) Then
                    objDefault = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same 999999999 bound and sign check as the other totalisers.
        ''' </summary>
        Public Function validate() As Boolean
            Dim tmp As Double
            Dim data(3) As Byte
            data(3) = objValue(0)
            data(2) = objValue(1)
            data(1) = objValue(2)
            data(0) = objValue(3)


            ' Example: raw 123456789 with qualificator 4 gives 12345.6789, which passes.
            tmp = BitConverter.ToInt32(data, 0) / 10 ^ (objQualificator And 7)

            If (tmp >= 0 And tmp <= 999999999) = True Then Return True
            Return False
        End Function
    End Class

    ' 2-19	Total of base conditions volumes with liquid input
    Partial Public Class Tot_Vb_g
        ''' <summary>
        ''' Identifier bytes 2 and &amp;H13 (19), matching the heading's address 2-19.
        ''' </summary>
        Private objectId() As Byte = {&H2, &H13}
        Private objQualificator As Byte
        ''' <summary>
        ''' Four-byte value buffer, the same width as Tot_Vb's, starting at zero.
        ''' </summary>
        Private objValue(3) As Byte

        Private objAccess As Byte = &HF
        ''' <summary>
        ''' Four-byte default buffer, zero until filled.
        ''' </summary>
        Private objDefault(3) As Byte
        ''' <summary>
        ''' Returns the identifier array by reference, so writes into it change the identifier.
        ''' </summary>
        Public ReadOnly Property objId() As Byte()
            Get
                objId = objectId
            End Get
        End Property

        Public Property objQlf() As Byte
            Get
                objQlf = objQualificator
            End Get
            Set(ByVal value As Byte)
                ' Same 0..6 rule as the other classes; a refused value leaves the qualificator
                ' unchanged.
                If (value >= 0 And value < 7) Then
                    objQualificator = value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property

    End Class

End Class
