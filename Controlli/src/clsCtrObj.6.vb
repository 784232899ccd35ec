' Typed wrappers over small fixed-size byte buffers, one class per element, each holding an
' identifier byte pair, a qualifier byte, an access byte (15 unless changed), a current value and
' a default value. Field properties read or write single bytes or byte groups inside those
' buffers, and setters throw ApplicationException for values outside their range, leaving the
' stored byte unchanged. The Bytes properties swap a whole buffer at once and only check its
' length. validate then judges the current value as a whole; the date-like classes do this by
' trying to build a DateTime. ALL_PA instead packs several fixed-width UTF-8 text fields and one
' small code into a single 35-byte value buffer.
Imports System.Text
Imports System.Security.Permissions
Imports System.Math
Imports System.Net.Mail


Partial Public Class clsCtrObj

    Partial Public Class Data_OraL

        ''' <summary>
        ''' Default layout used by this class's Def properties: index 1 month, 2 day, 3 weekday, 4
        ''' hour, 5 minute, 6 second, 7 signed GMT offset, 8 period flag. Each setter writes its own
        ''' slot only when the value is within range; otherwise it throws ApplicationException
        ''' before any write.
        ''' </summary>
        Public Property objDefMonth() As Byte
            Get
                Return Me.objDefault(1)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 12 Then Me.objDefault(1) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefDay() As Byte
            Get
                Return Me.objDefault(2)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 31 Then Me.objDefault(2) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Weekday is 1 to 7, so 0 is rejected even though a freshly zeroed buffer would hold 0
        ''' here.
        ''' </summary>
        Public Property objDefWeekDay() As Byte
            Get
                Return Me.objDefault(3)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 7 Then Me.objDefault(3) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefHour() As Byte
            Get
                Return Me.objDefault(4)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 23 Then Me.objDefault(4) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefMinute() As Byte
            Get
                Return Me.objDefault(5)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 59 Then Me.objDefault(5) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefSecond() As Byte
            Get
                Return Me.objDefault(6)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 59 Then Me.objDefault(6) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' The offset is signed but sits in one unsigned byte, so negatives use a 256 offset: the
        ''' setter adds 256 and the getter subtracts it.
        ''' </summary>
        Public Property objDefGMT() As Integer
            Get
                ' Worked example: a stored 253 is above 127 and reads back as 253 - 256 = -3,
                ' while a stored 5 reads back as 5.
                If Me.objDefault(7) > 127 Then Return Me.objDefault(7) - 256 Else Return Me.objDefault(7)
            End Get
            Set(ByVal value As Integer)
                ' Values -12 to -1 map to stored bytes 244 to 255, and 0 to 13 are stored as is;
                ' the setter therefore never produces stored bytes 14 to 243, and anything outside
                ' -12..13 throws.
                If value >= -12 And value < 0 Then
                    Me.objDefault(7) = value + 256
                ElseIf value >= 0 And value <= 13 Then
                    Me.objDefault(7) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Period is a 0/1 flag. It is exposed as Integer but written into a byte slot, which works
        ''' because only 0 or 1 get past the check.
        ''' </summary>
        Public Property objDefPeriod() As Integer
            Get
                Return Me.objDefault(8)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 And value <= 1 Then
                    Me.objDefault(8) = value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the live array reference, not a copy, so writes into the returned array change
        ''' the stored default directly without passing through the per-field range checks above.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value As Byte())
                ' Replaces the stored reference with the caller's array, which must have exactly
                ' the current length; a Nothing argument fails on .Length with
                ' NullReferenceException rather than the ApplicationException used for a wrong
                ' length.
                If Value.Length = Me.objDefault.Length Then Me.objDefault = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Checks the current value as a calendar date and time. It reads year at index 0 (offset
        ''' from 2000), month 1, day 2, hour 4, minute 5 and second 6, skipping index 3, so the
        ''' weekday byte plays no part in the result.
        ''' </summary>
        Public Function validate() As Boolean
            Try
                ' The DateTime constructor throws for any impossible combination, and the catch
                ' turns that into False. Example: year 23, month 2, day 29 gives 2023-02-29, which
                ' throws, so False; year 24 is a leap year and returns True. Month 0 or day 0 also
                ' fail.
                Dim dtm As New DateTime(Me.objValue(0) + 2000, Me.objValue(1), Me.objValue(2), Me.objValue(4), Me.objValue(5), Me.objValue(6))
            Catch e As Exception
                Return False
            End Try
            Return True
        End Function
    End Class
    ''' <summary>
    ''' Element with identifier bytes 8,1 whose value and default are five bytes each: year, month,
    ''' day, hour and minute, with no seconds and no weekday.
    ''' </summary>
    Public Class Data_OraS
        Private ReadOnly objectId As Byte() = {8, 1}
        Private objQualificator As Byte
        ''' <summary>
        ''' Value layout: index 0 two-digit year, 1 month, 2 day, 3 hour, 4 minute. A new instance
        ''' starts all zeros, which validate rejects until month and day are set.
        ''' </summary>
        Private objValue As Byte() = New Byte(4) {} 'Value of element
        Private objAccess As Byte = 15              'Access
        ''' <summary>
        ''' Default uses the same five-slot layout as the value, so the Def properties use the same
        ''' indexes as the matching Val properties.
        ''' </summary>
        Private objDefault As Byte() = {5, 1, 1, 0, 0} 'Default value of element

        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
        ''' <summary>
        ''' Qualifier byte is stored as given; no shown member of this class reads it back, and
        ''' validate does not use it.
        ''' </summary>
        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then Me.objQualificator = Value Else Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Year is kept as an offset 0..99 that validate adds to 2000, so a stored 5 stands for
        ''' 2005.
        ''' </summary>
        Public Property objValYear() As Byte
            Get
                Return Me.objValue(0)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 99 Then Me.objValue(0) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objValMonth() As Byte
            Get
                Return Me.objValue(1)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 12 Then Me.objValue(1) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objValDay() As Byte
            Get
                Return Me.objValue(2)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 31 Then Me.objValue(2) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objValHour() As Byte
            Get
                Return Me.objValue(3)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 23 Then Me.objValue(3) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objValMinute() As Byte
            Get
                Return Me.objValue(4)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 59 Then Me.objValue(4) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Returns the live value array, so changes to it bypass the Val setters. The setter below
        ''' only requires a five-byte array.
        ''' </summary>
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = Me.objValue.Length Then Me.objValue = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Access byte starts at 15 and is stored as given; none of the value or default setters
        ''' look at it.
        ''' </summary>
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And Value < 256 Then Me.objAccess = Value Else Throw New ApplicationException(CTR_error_access_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Default slots mirror the value layout: index 0 year, 1 month, 2 day, 3 hour, 4 minute,
        ''' with the same ranges as the value setters.
        ''' </summary>
        Public Property objDefYear() As Byte
            Get
                Return Me.objDefault(0)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 99 Then Me.objDefault(0) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefMonth() As Byte
            Get
                Return Me.objDefault(1)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 12 Then Me.objDefault(1) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefDay() As Byte
            Get
                Return Me.objDefault(2)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 31 Then Me.objDefault(2) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Hour is at index 3 here, matching objValHour, unlike the Data_OraL default layout where
        ''' index 3 holds the weekday.
        ''' </summary>
        Public Property objDefhour() As Byte
            Get
                Return Me.objDefault(3)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 23 Then Me.objDefault(3) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefMinute() As Byte
            Get
                Return Me.objDefault(4)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 59 Then Me.objDefault(4) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = Me.objDefault.Length Then Me.objDefault = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Same DateTime test as the other date classes, but seconds are fixed at 0 and hour and
        ''' minute come from indexes 3 and 4. Example: year 25, month 4, day 31 throws because April
        ''' has 30 days, so False.
        ''' </summary>
        Public Function validate() As Boolean
            Try
                Dim dtm As New DateTime(Me.objValue(0) + 2000, Me.objValue(1), Me.objValue(2), Me.objValue(3), Me.objValue(4), 0)
            Catch e As Exception
                Return False
            End Try
            Return True
        End Function
    End Class
    ''' <summary>
    ''' Element with identifier bytes 8,2 whose value carries a leading reason code before a
    ''' year-to-minute timestamp.
    ''' </summary>
    Public Class Data_OraP
        Private ReadOnly objectId As Byte() = {8, 2}
        Private objQualificator As Byte
        ''' <summary>
        ''' Seven-byte value: index 0 reason 0..4, then year, month, day, hour and minute at 1..5.
        ''' Index 6 is not reached by any field property in this class, only through objValBytes.
        ''' </summary>
        Private objValue As Byte() = New Byte(6) {} 'Value of element
        Private objAccess As Byte = 15              'Access
        ''' <summary>
        ''' Default is five bytes addressed as year, month, day, hour and minute at 0..4, without
        ''' the reason byte the value carries. So objDefBytes requires length 5 while objValBytes
        ''' requires length 7.
        ''' </summary>
        Private objDefault As Byte() = {5, 1, 1, 0, 0} 'Default value of element

        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then Me.objQualificator = Value Else Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Reason code range is 0 to 4; validate ignores this byte entirely.
        ''' </summary>
        Public Property objValReason() As Byte
            Get
                Return Me.objValue(0)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 4 Then Me.objValue(0) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objValYear() As Byte
            Get
                Return Me.objValue(1)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 99 Then Me.objValue(1) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objValMonth() As Byte
            Get
                Return Me.objValue(2)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 12 Then Me.objValue(2) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objValDay() As Byte
            Get
                Return Me.objValue(3)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 31 Then Me.objValue(3) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objValHour() As Byte
            Get
                Return Me.objValue(4)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 23 Then Me.objValue(4) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objValMinute() As Byte
            Get
                Return Me.objValue(5)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 59 Then Me.objValue(5) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = Me.objValue.Length Then Me.objValue = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And Value < 256 Then Me.objAccess = Value Else Throw New ApplicationException(CTR_error_access_not_allowed)
            End Set
        End Property
        Public Property objDefYear() As Byte
            Get
                Return Me.objDefault(0)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 99 Then Me.objDefault(0) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefMonth() As Byte
            Get
                Return Me.objDefault(1)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 12 Then Me.objDefault(1) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefDay() As Byte
            Get
                Return Me.objDefault(2)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 1 And Value <= 31 Then Me.objDefault(2) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefhour() As Byte
            Get
                Return Me.objDefault(3)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 23 Then Me.objDefault(3) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefMinute() As Byte
            Get
                Return Me.objDefault(4)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 59 Then Me.objDefault(4) = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = Me.objDefault.Length Then Me.objDefault = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Builds the DateTime from indexes 1..5, one position later than Data_OraS because of the
        ''' reason byte at index 0, with seconds fixed at 0.
        ''' </summary>
        Public Function validate() As Boolean
            Try
                ' Example: value bytes {2, 24, 2, 29, 10, 30, 0} give 2024-02-29 10:30:00, which
                ' is valid, so True. The reason byte 2 and the unused last byte do not matter.
                Dim dtm As New DateTime(Me.objValue(1) + 2000, Me.objValue(2), Me.objValue(3), Me.objValue(4), Me.objValue(5), 0)
            Catch e As Exception
                Return False
            End Try
            Return True
        End Function
    End Class
    ''' <summary>
    ''' Element with identifier bytes 8,18 that holds one signed 16-bit number as two bytes, most
    ''' significant byte first, for both the value and the default.
    ''' </summary>
    Public Class Shift
        Private ReadOnly objectId As Byte() = {8, 18}
        Private objQualificator As Byte
        Private objValue As Byte() = New Byte(1) {} 'Value of element
        Private objAccess As Byte = 15              'Access
        Private objDefault As Byte() = New Byte(1) {}

        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then Me.objQualificator = Value Else Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Reassembles the two stored bytes into a Short by swapping them into the machine byte
        ''' order BitConverter expects.
        ''' </summary>
        Public Property objVal() As Short
            Get
                ' The scratch array has four bytes, but ToInt16 reads only the first two, so the
                ' extra slots stay unused.
                Dim tmp(3) As Byte
                Call Array.Copy(Me.objValue, 0, tmp, 1, 1)
                Call Array.Copy(Me.objValue, 1, tmp, 0, 1)
                ' Worked example on a little-endian machine: stored {1, 44} becomes tmp {44, 1, 0,
                ' 0}, giving 1*256 + 44 = 300. Stored {255, 254} reads as -2.
                Return BitConverter.ToInt16(tmp, 0)
            End Get
            Set(ByVal Value As Short)
                If Value >= -(2 ^ 15) And Value < (2 ^ 15) Then
                    ' GetBytes returns the low byte first on a little-endian machine, so tmp(1)
                    ' (the high byte) goes to index 0 and tmp(0) to index 1. Example: 300 gives
                    ' tmp {44, 1}, stored as {1, 44}.
                    Dim tmp() As Byte = BitConverter.GetBytes(Value)
                    Call Array.Copy(tmp, 1, Me.objValue, 0, 1)
                    Call Array.Copy(tmp, 0, Me.objValue, 1, 1)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = Me.objValue.Length Then Me.objValue = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And Value < 256 Then Me.objAccess = Value Else Throw New ApplicationException(CTR_error_access_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Default uses the same high-byte-first layout as objVal. A new default array is all
        ''' zeros, so objDef reads 0 until it is set.
        ''' </summary>
        Public Property objDef() As Short
            Get
                Dim tmp(3) As Byte
                Call Array.Copy(Me.objDefault, 0, tmp, 1, 1)
                Call Array.Copy(Me.objDefault, 1, tmp, 0, 1)
                Return BitConverter.ToInt16(tmp, 0)
            End Get
            Set(ByVal Value As Short)
                If Value >= -(2 ^ 15) And Value < (2 ^ 15) Then
                    Dim tmp() As Byte = BitConverter.GetBytes(Value)
                    Call Array.Copy(tmp, 1, Me.objDefault, 0, 1)
                    Call Array.Copy(tmp, 0, Me.objDefault, 1, 1)
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns and replaces the live default array; a replacement must be exactly two bytes
        ''' long and is taken as raw high-then-low bytes.
        ''' </summary>
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = Me.objDefault.Length Then
                    Me.objDefault = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns True unconditionally, because any two bytes decode to some Short value.
        ''' </summary>
        Public Function validate() As Boolean
            Return True
        End Function
    End Class
    ''' <summary>
    ''' Element with identifier bytes 8,19 that keeps its value and default as single bytes rather
    ''' than arrays, so it has no Bytes properties.
    ''' </summary>
    Public Class OFG
        Private ReadOnly objectId As Byte() = {8, 19}
        Private objQualificator As Byte
        Private objValue As Byte                        'Value
        Private objAccess As Byte = 15                  'Access
        Private objDefault As Byte = 6                  'Default value of element

        Public ReadOnly Property objId() As Byte()
            Get
                Return objectId
            End Get
        End Property
        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                ' Unlike the other qualifier setters in this file, this one limits the qualifier
                ' to 0 through 6 and throws for 7 or more.
                If Value >= 0 And Value < 7 Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
        Public Property objVal() As Byte
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value As Byte)
                ' The setter stores any byte, so values of 24 and above can be held; only validate
                ' applies the upper limit.
                If Value >= 0 And Value < 256 Then Me.objValue = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And Value < 256 Then Me.objAccess = Value Else Throw New ApplicationException(CTR_error_access_not_allowed)
            End Set
        End Property
        Public Property objDef() As Byte
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then Me.objDefault = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Function validate() As Boolean
            ' Valid values are 0 to 23. Example: 23 returns True and 24 returns False.
            If Me.objValue >= 0 And Me.objValue < 24 Then Return True Else Return False
        End Function
    End Class
    ''' <summary>
    ''' Element with identifier bytes 8,32 whose five-byte value is an enable flag followed by a
    ''' start month and day and a stop month and day.
    ''' </summary>
    Public Class OL
        Private ReadOnly objectId As Byte() = {8, 32}
        Private objQualificator As Byte
        ''' <summary>
        ''' Layout: index 0 enable flag 0..1, 1 start month, 2 start day, 3 stop month, 4 stop day.
        ''' Months and days accept 0, so an all-zero period can be held.
        ''' </summary>
        Private objValue As Byte() = New Byte(4) {}
        Private objAccess As Byte = 15              'Access
        ''' <summary>
        ''' Default shares the value layout, starting enabled with all four date bytes at zero.
        ''' </summary>
        Private objDefault As Byte() = {1, 0, 0, 0, 0}  'Default value of element

        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then
                    Me.objQualificator = Value
                Else
                    Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
                End If
            End Set
        End Property
        Public Property objValAbil() As Byte
            Get
                Return Me.objValue(0)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 1 Then
                    Me.objValue(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objValStartMonth() As Byte
            Get
                Return Me.objValue(1)
            End Get
            Set(ByVal Value As Byte)
                ' Month limit is 0..12, not 1..12 as in the date classes, because 0 is allowed
                ' here.
                If Value >= 0 And Value <= 12 Then
                    Me.objValue(1) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objValStartDay() As Byte
            Get
                Return Me.objValue(2)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 31 Then
                    Me.objValue(2) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objValStopMonth() As Byte
            Get
                Return Me.objValue(3)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 12 Then
                    Me.objValue(3) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objValStopDay() As Byte
            Get
                Return Me.objValue(4)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 31 Then
                    Me.objValue(4) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objValBytes() As Byte()
            Get
                Return Me.objValue
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = Me.objValue.Length Then Me.objValue = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        Public Property objAcc() As Byte
            Get
                Return Me.objAccess
            End Get
            Set(ByVal value As Byte)
                If value >= 0 And Value < 256 Then Me.objAccess = Value Else Throw New ApplicationException(CTR_error_access_not_allowed)
            End Set
        End Property
        Public Property objDefAbil() As Byte
            Get
                Return Me.objDefault(0)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 1 Then
                    Me.objDefault(0) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objDefStartMonth() As Byte
            Get
                Return Me.objDefault(1)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 12 Then
                    Me.objDefault(1) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objDefStartDay() As Byte
            Get
                Return Me.objDefault(2)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 31 Then
                    Me.objDefault(2) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objDefStopMonth() As Byte
            Get
                Return Me.objDefault(3)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 12 Then
                    Me.objDefault(3) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objDefStopDay() As Byte
            Get
                Return Me.objDefault(4)
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value <= 31 Then
                    Me.objDefault(4) = Value
                Else
                    Throw New ApplicationException(CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        Public Property objDefBytes() As Byte()
            Get
                Return Me.objDefault
            End Get
            Set(ByVal Value As Byte())
                If Value.Length = Me.objDefault.Length Then Me.objDefault = Value Else Throw New ApplicationException(CTR_error_value_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Checks each byte only against the upper limits the setters enforce. This matters mainly
        ''' for arrays put in whole through objValBytes, which skips those setters.
        ''' </summary>
        Public Function validate() As Boolean
            For i = 0 To 4
                If Me.objValue(i) < 0 Then
                    Return False
                End If
            Next
            ' No check that the start comes before the stop or that a day fits its month, so {1,
            ' 2, 31, 1, 1} passes. {1, 13, 1, 1, 1} fails because the start month is 13.
            If Me.objValue(0) <= 1 And Me.objValue(1) <= 12 And Me.objValue(2) <= 31 And Me.objValue(3) <= 12 And Me.objValue(4) <= 31 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
    Partial Public Class ALL_PA
        ''' <summary>
        ''' Identifier bytes 9,0. The value buffer packs six UTF-8 text fields of fixed width and
        ''' one small code, each reached through its own property.
        ''' </summary>
        Private ReadOnly objectId As Byte() = {9, 0}
        Private objQualificator As Byte
        ''' <summary>
        ''' One encoder per instance serves both directions. Built with default settings, it
        ''' replaces invalid byte sequences with U+FFFD when decoding instead of throwing.
        ''' </summary>
        Private utf8 As New System.Text.UTF8Encoding
        ''' <summary>
        ''' Thirty-five bytes, indexes 0..34: CCODE 0-11, CIA 12-16, CCA 17-20, VF 21-26, CAP 27-29,
        ''' VS_PRO 30-33, SYNCT 34. The fields do not overlap, and each setter writes only its own
        ''' range.
        ''' </summary>
        Private objValue(34) As Byte                        'Value
        Private objAccess As Byte = 15                      'Access
        Private objDefault(34) As Byte                      'Default value of element

        Public ReadOnly Property objId() As Byte()
            Get
                Return Me.objectId
            End Get
        End Property
        Public Property objQlf() As Byte
            Get
                Return Me.objQualificator
            End Get
            Set(ByVal Value As Byte)
                If Value >= 0 And Value < 256 Then Me.objQualificator = Value Else Throw New ApplicationException(CTR_error_Qualificator_not_allowed)
            End Set
        End Property
        ''' <summary>
        ''' Text field in bytes 0 to 11 of the value buffer.
        ''' </summary>
        Public Property objValCCODE() As String
            Get
                Dim tmp(11) As Byte
                Dim i As Integer
                For i = 0 To tmp.Length - 1
                    tmp(i) = 0
                Next
                Array.Copy(Me.objValue, 0, tmp, 0, 12)
                ' Decodes all 12 bytes, including zero padding, so a stored "AB" comes back as
                ' "AB" followed by ten U+0000 characters unless the caller trims them.
                Return Me.utf8.GetString(tmp)
            End Get
            Set(ByVal Value As String)
                ' The length limit counts UTF-8 bytes, not characters; a Nothing argument makes
                ' GetBytes throw ArgumentNullException before any check.
                Dim tmp() As Byte = Me.utf8.GetBytes(Value)
                If tmp.Length <= 12 Then
                    For i As Integer = 0 To 11
                        ' Pads the rest of the field with zeros, so writing "AB" after "ABCDEF"
                        ' leaves no trailing "CDEF" behind.
                        If i < tmp.Length Then Me.objValue(i) = tmp(i) Else Me.objValue(i) = 0
                    Next
                Else
                    ' The length test runs before any write, so an over-long value leaves the
                    ' whole field unchanged.
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Text field in bytes 12 to 16 of the value buffer, written at offset i + 12.
        ''' </summary>
        Public Property objValCIA() As String
            Get
                Dim tmp(4) As Byte
                Dim i As Integer
                For i = 0 To tmp.Length - 1
                    tmp(i) = 0
                Next
                Array.Copy(Me.objValue, 12, tmp, 0, 5)
                Return Me.utf8.GetString(tmp)
            End Get
            Set(ByVal Value As String)
                Dim tmp() As Byte = Me.utf8.GetBytes(Value)
                If tmp.Length <= 5 Then
                    For i As Integer = 0 To 4
                        If i < tmp.Length Then Me.objValue(i + 12) = tmp(i) Else Me.objValue(i + 12) = 0
                    Next
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Text field in bytes 17 to 20 of the value buffer, with a four-byte limit.
        ''' </summary>
        Public Property objValCCA() As String
            Get
                Dim tmp(3) As Byte
                Dim i As Integer
                For i = 0 To tmp.Length - 1
                    tmp(i) = 0
                Next
                Array.Copy(Me.objValue, 17, tmp, 0, 4)
                Return Me.utf8.GetString(tmp)
            End Get
            Set(ByVal Value As String)
                Dim tmp() As Byte = Me.utf8.GetBytes(Value)
                If tmp.Length <= 4 Then
                    For i As Integer = 0 To 3
                        If i < tmp.Length Then Me.objValue(i + 17) = tmp(i) Else Me.objValue(i + 17) = 0
                    Next
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Text field in bytes 21 to 26 of the value buffer, with a six-byte limit.
        ''' </summary>
        Public Property objValVF() As String
            Get
                Dim tmp(5) As Byte
                Dim i As Integer
                For i = 0 To tmp.Length - 1
                    tmp(i) = 0
                Next
                Array.Copy(Me.objValue, 21, tmp, 0, 6)
                Return Me.utf8.GetString(tmp)
            End Get
            Set(ByVal Value As String)
                Dim tmp() As Byte = Me.utf8.GetBytes(Value)
                If tmp.Length <= 6 Then
                    For i As Integer = 0 To 5
                        If i < tmp.Length Then Me.objValue(i + 21) = tmp(i) Else Me.objValue(i + 21) = 0
                    Next
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Text field in bytes 27 to 29 of the value buffer. Because the limit is in bytes, "èA"
        ''' fits (2 + 1 = 3), but "èè" needs 4 bytes and throws.
        ''' </summary>
        Public Property objValCAP() As String
            Get
                Dim tmp(2) As Byte
                Dim i As Integer
                For i = 0 To tmp.Length - 1
                    tmp(i) = 0
                Next
                Array.Copy(Me.objValue, 27, tmp, 0, 3)
                Return Me.utf8.GetString(tmp)
            End Get
            Set(ByVal Value As String)
                Dim tmp() As Byte = Me.utf8.GetBytes(Value)
                If tmp.Length <= 3 Then
                    For i As Integer = 0 To 2
                        If i < tmp.Length Then Me.objValue(i + 27) = tmp(i) Else Me.objValue(i + 27) = 0
                    Next
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Text field in bytes 30 to 33 of the value buffer, which ends just before the SYNCT byte
        ''' at index 34.
        ''' </summary>
        Public Property objValVS_PRO() As String
            Get
                Dim tmp(3) As Byte
                Dim i As Integer
                For i = 0 To tmp.Length - 1
                    tmp(i) = 0
                Next
                Array.Copy(Me.objValue, 30, tmp, 0, 4)
                Return Me.utf8.GetString(tmp)
            End Get
            Set(ByVal Value As String)
                Dim tmp() As Byte = Me.utf8.GetBytes(Value)
                If tmp.Length <= 4 Then
                    For i As Integer = 0 To 3
                        If i < tmp.Length Then Me.objValue(i + 30) = tmp(i) Else Me.objValue(i + 30) = 0
                    Next
                Else
                    Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Single-byte code in the last slot, index 34. The setter accepts 0, 1 or 2 and throws for
        ''' 3 or more.
        ''' </summary>
        Public Property objValSYNCT() As Byte
            Get
                Return Me.objValue(34)
            End Get
            Set(ByVal Value As Byte)
                If Value <= 2 Then
                    Me.objValue(34) = Value
                Else : Throw New ApplicationException(clsCtrObj.CTR_error_value_not_allowed)
                End If
            End Set
        End Property
    End Class
End Class
