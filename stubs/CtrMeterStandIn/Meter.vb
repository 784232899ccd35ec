' Stand-in for a gas meter speaking the CTR protocol, for Controlli's clsCTR: run on the program
' side of a socat pty pair (stubs/serial/standin.sh), it reads 142-byte CTR packets on stdin and
' answers on stdout. It checks the frame and both CRCs, answers identification with its PDR, its
' own PUK_S and the MAC of that PUK_S under the profile key it is configured with, checks the
' MAC of authentication and answers with its clock and state, and answers write register,
' execute function and end session with ACK, keeping what was written, or NACK with a code.
' Queries are answered (function 41) from what it keeps: the values written to an object, and
' the clock and function code of each request it accepted since it started.
' Arguments: profile key (16 hex digits, 0001020304050607 by default), password (000001) and
' meter address number (1). What it keeps and refuses is written to stderr.
Module Meter
    Private Const Length As Integer = 142
    Private Const ACK As Byte = &H4B
    Private Const NACK As Byte = &H4E
    ' NACK codes: wrong MAC, wrong password, no session, unknown request, object never written.
    Private Const BadMac As Byte = 1, BadPassword As Byte = 2, NoSession As Byte = 3, Unknown As Byte = 4, NoObject As Byte = 5

    Private output As IO.Stream = Console.OpenStandardOutput()
    Private key() As Byte = {0, 1, 2, 3, 4, 5, 6, 7}
    Private password As String = "000001"
    Private address(2) As Byte
    Private pukS(15) As Byte
    Private pukC() As Byte
    Private authenticated As Boolean = False
    Private pdr() As Byte = {&H1, &H23, &H45, &H67, &H89, &H1, &H23}
    ' The values each write register gave an object (by its ID), oldest first.
    Private written As New Dictionary(Of Integer, List(Of Byte()))
    ' Each accepted request: clock (yy mm dd hh mm ss), then its function code.
    Private events As New List(Of Byte())

    Sub Main(args As String())
        If args.Length > 0 Then key = Enumerable.Range(0, 8).Select(Function(i) Convert.ToByte(args(0).Substring(i * 2, 2), 16)).ToArray()
        If args.Length > 1 Then password = args(1)
        Dim number = If(args.Length > 2, Integer.Parse(args(2)), 1)
        address = {CByte((1 << 5) Or ((number >> 16) And &H1F)), CByte((number >> 8) And &HFF), CByte(number And &HFF)}
        Call New Security.Cryptography.RNGCryptoServiceProvider().GetBytes(pukS)

        Dim input = Console.OpenStandardInput()
        Dim packet As New List(Of Byte)
        Do
            Dim b = input.ReadByte()
            If b < 0 Then Exit Do
            If packet.Count = 0 AndAlso b <> &HA Then Continue Do
            packet.Add(CByte(b))
            If packet.Count = Length Then
                Answer(packet.ToArray())
                packet.Clear()
            End If
        Loop
    End Sub

    ' CRC-16 of the CTR frames: polynomial A6BC (reflected), seed 0, final XOR FFFF, low byte first.
    Private Function Crc(data() As Byte, start As Integer, count As Integer) As Byte()
        Dim value As Integer = 0
        For i = start To start + count - 1
            value = value Xor data(i)
            For bit = 1 To 8
                value = If((value And 1) <> 0, (value >> 1) Xor &HA6BC, value >> 1)
            Next
        Next
        value = value Xor &HFFFF
        Return {CByte(value And &HFF), CByte(value >> 8)}
    End Function

    Private Function CrcAt(data() As Byte, start As Integer, count As Integer, at As Integer) As Boolean
        Return Crc(data, start, count).SequenceEqual({data(at), data(at + 1)})
    End Function

    ' The 4-byte MAC of a PUK under the profile key.
    Private Function Mac(puk() As Byte) As Byte()
        Dim local(7) As Byte
        For i = 0 To 7
            local(i) = CByte(((CInt(puk(i + 8)) + (puk(i) Xor key(i))) And &HFF) Xor key(i))
        Next
        Return Enumerable.Range(0, 4).Select(Function(i) CByte(local(i) Xor local(i + 4))).ToArray()
    End Function

    Private Sub Answer(request() As Byte)
        If request(Length - 1) <> &HD OrElse Not CrcAt(request, 11, 128, 9) OrElse Not CrcAt(request, 1, 138, 139) Then
            Console.Error.WriteLine("Dropped a packet with a bad frame or CRC")
            Return
        End If
        If Not request.Skip(1).Take(3).SequenceEqual(address) Then Return
        Dim data(127) As Byte
        Dim func = request(5)
        Dim secret = Text.Encoding.ASCII.GetString(request, 11, 6)
        If func = &H49 AndAlso request(7) = &H30 Then
            pukC = request.Skip(11).Take(16).ToArray()
            pdr.CopyTo(data, 0)
            data(42) = 3
            data(43) = 1 : data(44) = &H10 : data(45) = 0
            pukS.CopyTo(data, 46)
            Mac(pukS).CopyTo(data, 62)
            Reply(request, &H4A, &H30, data)
        ElseIf func = &H48 AndAlso request(7) = &H31 Then
            If pukC Is Nothing OrElse Not request.Skip(11).Take(4).SequenceEqual(Mac(pukC)) Then
                Refuse(request, BadMac)
                Return
            End If
            authenticated = True
            Dim now = DateTime.Now
            pdr.CopyTo(data, 0)
            Dim clock() As Byte = {CByte(now.Year Mod 100), CByte(now.Month), CByte(now.Day), CByte(now.DayOfWeek), CByte(now.Hour), CByte(now.Minute), CByte(now.Second), 0, 1}
            clock.CopyTo(data, 7)
            Dim state() As Byte = {1, 3, 15, 10, 31, 0, 6, 0, 1, 2, &HA0, 0, 0, 12, 1, 3, 1, &H10, 0}
            state.CopyTo(data, 16)
            Dim idPt() As Byte = {0, 1, 0, 2, 0, 3, 24, 5, 17}
            idPt.CopyTo(data, 35)
            Dim idSftw() As Byte = {0, 0, 0, 21, 0, 0, 0, 7, 24, 6, 30}
            idSftw.CopyTo(data, 44)
            Reply(request, &H59, &H31, data)
        ElseIf func = &H57 OrElse func = &H46 OrElse func = &H51 Then
            If Not authenticated Then
                Refuse(request, NoSession)
            ElseIf secret <> password.PadLeft(6, ChrW(0)) Then
                Refuse(request, BadPassword)
            ElseIf func = &H51 Then
                Query(request)
            Else
                Dim name = If(func = &H57, String.Format("write {0:X2}{1:X2}", request(21), request(22)), "execute")
                If func = &H57 Then Keep(request)
                Console.Error.WriteLine("Kept {0}: {1}", name, BitConverter.ToString(request, 17, 40))
                Reply(request, ACK, request(7), data)
            End If
        ElseIf func = &H45 Then
            authenticated = False
            Reply(request, ACK, 0, data)
        Else
            Refuse(request, Unknown)
        End If
    End Sub

    ' A write register's object: its ID at bytes 21-22, its value the bytes after it up to the last
    ' non-zero one of the data field (the stand-in knows no object's length).
    Private Sub Keep(request() As Byte)
        Dim last = 138
        Do While last > 23 AndAlso request(last) = 0
            last -= 1
        Loop
        Dim id = request(21) * 256 + request(22)
        If Not written.ContainsKey(id) Then written(id) = New List(Of Byte())
        written(id).Add(request.Skip(23).Take(last - 22).ToArray())
    End Sub

    ' The values kept for an object, newest first, each padded with zeros to the longest one.
    Private Function Values(id As Integer) As List(Of Byte())
        Dim width = written(id).Max(Function(v) v.Length)
        Return Enumerable.Reverse(written(id)).Select(Function(v) v.Concat(New Byte(width - v.Length - 1) {}).ToArray()).ToList()
    End Function

    ' Answers a query by its structure: register 50, events 56, trace 52, trace_c 53.
    Private Sub Query(request() As Byte)
        Dim data As New List(Of Byte)
        Select Case request(7)
            Case &H50
                ' The count and attribute asked, then each object's ID and newest value.
                data.AddRange({request(17), request(18)})
                For i = 0 To request(17) - 1
                    Dim id = request(19 + 2 * i) * 256 + request(20 + 2 * i)
                    If Not written.ContainsKey(id) Then
                        Refuse(request, NoObject)
                        Return
                    End If
                    data.AddRange({request(19 + 2 * i), request(20 + 2 * i)})
                    data.AddRange(Values(id)(0))
                Next
            Case &H56
                ' The start index asked, how many follow, then each accepted request from there.
                Dim shown = events.Skip(request(17) * 256 + request(18)).Take(17).ToList()
                data.AddRange({request(17), request(18), CByte(shown.Count)})
                shown.ForEach(AddressOf data.AddRange)
            Case &H52, &H53
                ' The object, period and reference date asked, how many values follow, then the
                ' values, newest first: as many as asked (trace) or as fit (trace_c).
                Dim id = request(17) * 256 + request(18)
                If Not written.ContainsKey(id) Then
                    Refuse(request, NoObject)
                    Return
                End If
                Dim kept = Values(id)
                Dim count = Math.Min(kept.Count, 121 \ kept(0).Length)
                If request(7) = &H52 Then count = Math.Min(count, request(24))
                data.AddRange(request.Skip(17).Take(6))
                data.Add(CByte(count))
                kept.Take(count).ToList().ForEach(AddressOf data.AddRange)
            Case Else
                Refuse(request, Unknown)
                Return
        End Select
        Dim frame(127) As Byte
        data.Take(128).ToArray().CopyTo(frame, 0)
        Reply(request, &H41, request(7), frame)
    End Sub

    Private Sub Refuse(request() As Byte, code As Byte)
        Console.Error.WriteLine("Refused function {0:X2} with NACK code {1}", request(5), code)
        Dim data(127) As Byte
        data(0) = code
        data(1) = request(5)
        Reply(request, NACK, 0, data)
    End Sub

    Private Sub Reply(request() As Byte, func As Byte, struct As Byte, data() As Byte)
        Dim packet(Length - 1) As Byte
        packet(0) = &HA
        address.CopyTo(packet, 1)
        packet(4) = request(4)
        packet(5) = func
        packet(7) = struct
        data.CopyTo(packet, 11)
        Crc(packet, 11, 128).CopyTo(packet, 9)
        Crc(packet, 1, 138).CopyTo(packet, 139)
        packet(Length - 1) = &HD
        output.Write(packet, 0, Length)
        output.Flush()
        If func <> NACK Then
            Dim now = DateTime.Now
            events.Add({CByte(now.Year Mod 100), CByte(now.Month), CByte(now.Day), CByte(now.Hour), CByte(now.Minute), CByte(now.Second), request(5)})
        End If
    End Sub
End Module
