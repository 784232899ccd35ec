' Stand-in for a GSM AT modem, for Controlli's clsModem: run on the program side of a socat pty
' pair (stubs/serial/standin.sh), it reads AT commands on stdin and answers on stdout from its own
' state: echo, PIN (the first argument, 1234 by default), SMS format, service centre, a store of
' messages (it starts with a few received ones), PDU sending decoded into that store, and calls.
' Each message it keeps is also written to stderr.
Module Modem
    Private Class Sms
        Public Status As String
        Public Number As String
        Public Time As String
        Public Text As String
    End Class

    Private output As IO.Stream = Console.OpenStandardOutput()
    Private echo As Boolean = True
    Private textMode As Boolean = False
    Private pin As String = "1234"
    Private store As New SortedDictionary(Of Integer, Sms)
    Private reference As Integer = 0

    Sub Main(args As String())
        If args.Length > 0 Then pin = args(0)
        Receive("+393331112222", "24/01/15,10:30:00+04", "Meter 12 reading 001234")
        Receive("+393334445555", "24/01/16,08:05:12+04", "Alarm cleared")
        Receive("+393336667777", "24/01/17,18:45:59+04", "Battery low")
        Dim input = Console.OpenStandardInput()
        Dim line As New Text.StringBuilder
        Do
            Dim b = input.ReadByte()
            If b < 0 Then Exit Do
            If b = 13 Then
                If echo Then Write(line.ToString() & vbCr)
                Command(line.ToString().Trim())
                line.Clear()
            ElseIf b <> 10 Then
                line.Append(ChrW(b))
            End If
        Loop
    End Sub

    Private Sub Receive(number As String, time As String, text As String)
        Keep(New Sms With {.Status = "REC UNREAD", .Number = number, .Time = time, .Text = text})
    End Sub

    ' Stores a message at the index after the highest one held.
    Private Sub Keep(message As Sms)
        store.Add(If(store.Count = 0, 1, store.Keys.Last() + 1), message)
    End Sub

    Private Sub Write(text As String)
        Dim bytes = System.Text.Encoding.ASCII.GetBytes(text)
        output.Write(bytes, 0, bytes.Length)
        output.Flush()
    End Sub

    Private Sub Reply(text As String)
        Write(vbCrLf & text & vbCrLf)
    End Sub

    Private Sub Command(line As String)
        If Not line.ToUpper().StartsWith("AT") Then Return
        Dim cmd = line.Substring(2)
        Dim upper = cmd.ToUpper()
        Dim arg = If(cmd.Contains("="), cmd.Substring(cmd.IndexOf("=") + 1).Trim(""""c), "")
        If upper = "" Then
            Reply("OK")
        ElseIf upper = "E0" OrElse upper = "E1" Then
            echo = upper = "E1"
            Reply("OK")
        ElseIf upper.StartsWith("+CPIN=") Then
            Reply(If(arg = pin, "OK", "+CME ERROR: 16"))
        ElseIf upper = "+CMGF=0" OrElse upper = "+CMGF=1" Then
            textMode = upper = "+CMGF=1"
            Reply("OK")
        ElseIf upper = "+CSDH=0" OrElse upper = "+CSDH=1" OrElse (upper.StartsWith("+CSCA=") AndAlso arg.Length > 0) Then
            Reply("OK")
        ElseIf upper.StartsWith("+CMGS=") AndAlso Not textMode Then
            Write(vbCrLf & "> ")
            SendPdu(ReadPdu(), CInt(arg))
        ElseIf upper.StartsWith("+CMGL=") AndAlso textMode Then
            For Each item In store.Where(Function(m) arg = "ALL" OrElse m.Value.Status = arg).ToList()
                Dim m = item.Value
                Write(vbCrLf & String.Format("+CMGL: {0},""{1}"",""{2}"",,""{3}""", item.Key, m.Status, m.Number, m.Time) & vbCrLf & m.Text)
                If m.Status = "REC UNREAD" Then m.Status = "REC READ"
            Next
            Reply(vbCrLf & "OK")
        ElseIf upper.StartsWith("+CMGD=") Then
            Dim index As Integer
            Reply(If(Integer.TryParse(arg, index) AndAlso store.Remove(index), "OK", "ERROR"))
        ElseIf upper.StartsWith("D") AndAlso cmd.Length > 1 Then
            Reply("CONNECT 9600")
        Else
            Reply("ERROR")
        End If
    End Sub

    ' The PDU's hex digits, up to the Ctrl-Z that ends it.
    Private Function ReadPdu() As String
        Dim pdu As New Text.StringBuilder
        Dim input = Console.OpenStandardInput()
        Do
            Dim b = input.ReadByte()
            If b < 0 OrElse b = 26 Then Return pdu.ToString()
            If Uri.IsHexDigit(ChrW(b)) Then pdu.Append(ChrW(b))
        Loop
    End Function

    ' Decodes an SMS-SUBMIT PDU (SMSC, first octet, reference, address, PID, coding, relative
    ' validity, user data) and keeps it as a sent message; answers ERROR when it does not parse
    ' or its length is not the one announced.
    Private Sub SendPdu(pdu As String, length As Integer)
        Try
            Dim octets = Enumerable.Range(0, pdu.Length \ 2).Select(Function(i) Convert.ToByte(pdu.Substring(i * 2, 2), 16)).ToArray()
            Dim p = 1 + octets(0)
            If octets.Length - p <> length Then Throw New FormatException()
            p += 2
            Dim digits = octets(p)
            Dim number As New Text.StringBuilder(If(octets(p + 1) = &H91, "+", ""))
            For i = 0 To (digits + 1) \ 2 - 1
                Dim o = octets(p + 2 + i)
                number.Append(o And &HF)
                If (o >> 4) <> &HF Then number.Append(o >> 4)
            Next
            p += 2 + (digits + 1) \ 2
            Dim coding = octets(p + 1)
            p += If((octets(0 + 1 + octets(0)) And &H18) = &H10, 3, 2)
            Dim count = octets(p)
            Dim data = octets.Skip(p + 1).ToArray()
            Dim text As String
            If (coding And &HC) = 0 Then
                Dim chars As New Text.StringBuilder
                For i = 0 To count - 1
                    Dim bit = i * 7
                    Dim value = CInt(data(bit \ 8)) >> (bit Mod 8)
                    If bit Mod 8 > 1 Then value = value Or (CInt(data(bit \ 8 + 1)) << (8 - bit Mod 8))
                    chars.Append(ChrW(value And &H7F))
                Next
                text = chars.ToString()
            Else
                text = String.Concat(data.Take(count).Select(Function(b) b.ToString("X2")))
            End If
            reference += 1
            Console.Error.WriteLine("SMS {0} kept for {1}: {2}", reference, number, text)
            Keep(New Sms With {.Status = "STO SENT", .Number = number.ToString(), .Time = DateTime.Now.ToString("yy/MM/dd,HH:mm:ss+00"), .Text = text})
            Reply("+CMGS: " & reference)
            Reply("OK")
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is IndexOutOfRangeException
            Reply("ERROR")
        End Try
    End Sub
End Module
