''' <summary>
''' Drives a GSM modem over a serial link with AT commands. It can set up the SIM PIN, message
''' format and service centre, send SMS as hex PDUs, list and delete received texts, dial a data
''' call, and hang up by toggling DTR. A one-shot Threading.Timer keeps re-arming itself to poll the
''' serial object. Each tick it appends new bytes to mRxBuffer and splits at most one
''' CR/LF-terminated reply into mLastReplies, the queue shared with the calling thread under
''' SyncLock. Command methods write through send_single_AT, then drain that queue with
''' read_next_reply, where an empty string means no reply within mTimeout. Modem_setSerial must be
''' called first, because the poller reads nothing while mCom is Nothing.
''' </summary>
Public Class clsModem

    ''' <summary>
    ''' Serial wrapper. The timer reads from it, send_single writes to it and Disconnetti toggles
    ''' its DTR line.
    ''' </summary>
    Dim mCom As clsSeriale
    ''' <summary>
    ''' Optional. When set, every send and every split reply is written to it as text plus hex.
    ''' </summary>
    Dim mLog As clsLog
    Dim mCentroServizi As String = ""
    Dim mPIN As String = ""
    ''' <summary>
    ''' Milliseconds that read_next_reply waits for a reply, and that Invia_SMS waits for the "&gt;
    ''' " prompt.
    ''' </summary>
    Dim mTimeout As Integer = 5000
    ''' <summary>
    ''' Milliseconds Connetti keeps reading after ATD before giving up on CONNECT.
    ''' </summary>
    Dim mTimeoutCall As Integer = 90000
    Dim mNumTelefono As String = ""

    Private mATterm As String = Chr(13)
    Private mReplyTerm As String = Chr(13) & Chr(10)
    ''' <summary>
    ''' Complete replies as Byte arrays, oldest first. The timer thread adds to it and callers
    ''' remove from it, so every access takes SyncLock on this list.
    ''' </summary>
    Private mLastReplies As New ArrayList
    ''' <summary>
    ''' Replaced by a new one-shot timer at the end of every readRxModem, so polls never overlap.
    ''' </summary>
    Private mTimer As Threading.Timer

    ''' <summary>
    ''' Received bytes not yet split into replies. It stays Nothing until the first bytes arrive,
    ''' and checkPrompt reads its tail.
    ''' </summary>
    Private mRxBuffer As Byte()
    ''' <summary>
    ''' Count of valid bytes in mRxBuffer; after each split it is set equal to the array length.
    ''' </summary>
    Private mNRxBuffer As Integer = 0
    ''' <summary>
    ''' When False the timer stops reading the port. When mEnableReplyParser is False, bytes keep
    ''' piling up in mRxBuffer without being split.
    ''' </summary>
    Private mEnableRx As Boolean = True
    Private mEnableReplyParser As Boolean = True

    Public Sub setLog(ByRef log As clsLog)
        mLog = log
    End Sub

    Public Sub Modem_setSerial(ByRef com As clsSeriale)
        mCom = com
    End Sub

    ''' <summary>
    ''' Stores the settings, then runs CPIN, CMGF=1, CSDH=0 and CSCA in that order, returning the
    ''' first non-zero result. The PIN and service-centre steps are skipped when their strings are
    ''' empty, so 0 means every step that ran got OK.
    ''' </summary>
    Public Function Set_Modem_Config(ByVal centroServizi As String, ByVal pinCode As String, ByVal numTelefono As String, ByVal timeout As Integer) As Integer
        mCentroServizi = centroServizi
        mPIN = pinCode
        mNumTelefono = numTelefono
        mTimeout = timeout
        Dim r As Integer
        ' Drops stale replies so the first read matches this sequence's first command.
        resetReplies()
        If mPIN.Length > 0 Then
            r = send_AT_CPIN(mPIN)
            If r <> 0 Then Return r
        End If
        ' Text mode is needed by Ricevi_SMS and the +CMGL header parsing in clsSMS; the SMS
        ' senders switch to PDU mode themselves.
        r = send_AT_CMGF("1")
        If r <> 0 Then Return r
        r = send_AT_CSDH("0")
        If r <> 0 Then Return r
        If mCentroServizi.Length > 0 Then
            r = send_AT_CSCA(mCentroServizi)
        End If
        Return r
    End Function

    ''' <summary>
    ''' Raw passthrough that only writes and always returns 0; the caller collects the answer with
    ''' Get_Next_Reply.
    ''' </summary>
    Public Function Send_AT(ByVal atcommand As String) As Integer
        send_single_AT(atcommand)
        Return 0
    End Function

    ''' <summary>
    ''' Returns the oldest queued reply, or "" when none arrives within mTimeout.
    ''' </summary>
    Public Function Get_Next_Reply() As String
        Dim ret As String
        ret = read_next_reply()
        Return ret
    End Function

    ''' <summary>
    ''' Switches to PDU mode and sends AT+CMGS with the octet length. It then waits for the "&gt; "
    ''' prompt and sends the PDU ended by Ctrl-Z (Chr(26)). Returns 0 on a +CMGS reply, and 1 on an
    ''' error code, a read timeout or no prompt within mTimeout.
    ''' </summary>
    Public Function Invia_SMS(ByVal numeroTelefono As String, ByVal sms As String) As Integer
        resetReplies()
        Dim r As Integer
        r = send_AT_CMGF("0")
        If r <> 0 Then Return 1
        ' The number goes into the PDU as international type 91, so the leading + is not encoded
        ' as a digit.
        If numeroTelefono.StartsWith("+") Then numeroTelefono = numeroTelefono.Substring(1)
        Dim pdu As String
        pdu = buildPDU(numeroTelefono, sms)
        Dim cmd As String
        Dim length_smsc As Double
        Dim reply As String
        ' The CMGS length excludes the leading "00" SMSC octet: a 30-character hex PDU gives (30 -
        ' 2) / 2 = 14. PDUs are whole hex pairs, so the Double is always integral and prints
        ' without decimals.
        length_smsc = (pdu.Length - 2) / 2
        cmd = "+CMGS=" & String.Format("{0}", length_smsc)
        send_single_AT(cmd)
        Dim timestart As Date
        timestart = Now
        Do
            ' The prompt is looked for in the raw buffer because "> " has no closing CR LF, so the
            ' parser never moves it into mLastReplies.
            If checkPrompt(Chr(13) & Chr(10) & "> ") Then
                send_single(pdu & Chr(26))
                Do
                    reply = read_next_reply()
                    ' Each read_next_reply can block up to mTimeout, so an empty string here ends
                    ' the wait with 1.
                    If reply.StartsWith("+CMGS") Then
                        'messaggio inviato con successo
                        Return 0
                    End If
                    If isResultCodeError(reply) Or reply = "" Then
                        'errore o timeout
                        Return 1
                    End If
                Loop
            Else
                ' Any reply queued before the prompt is consumed. Only an error code aborts; other
                ' lines are discarded and the prompt wait goes on.
                If mLastReplies.Count > 0 Then
                    'c'è una risposta. Siccome il prompt deve arrivare immediatamente
                    ' allora tutto quello che precede è una risposta diversa da prompt < CR><LF>
                    reply = read_next_reply()
                    If isResultCodeError(reply) Then
                        'errore
                        Return 1
                    End If
                End If
            End If
            ' Overall prompt deadline, counted from when AT+CMGS was written.
            If Now.Subtract(timestart).TotalMilliseconds > mTimeout Then
                'errore o timeuot
                Return 1
            End If

        Loop

    End Function

    ''' <summary>
    ''' Same flow as the text overload, but the body is raw bytes and the prompt test accepts "&gt;
    ''' " without a preceding CR LF.
    ''' </summary>
    Public Function Invia_SMS(ByVal numeroTelefono As String, ByVal sms As Byte()) As Integer
        resetReplies()
        Dim r As Integer
        r = send_AT_CMGF("0")
        If r <> 0 Then Return 1
        'Se richiesto, elimino il + all-inizio del numero di telefono
        If numeroTelefono.StartsWith("+") Then numeroTelefono = numeroTelefono.Substring(1)

        Dim pdu As String
        pdu = buildPDU(numeroTelefono, sms)
        Dim cmd As String
        Dim length_smsc As Integer
        Dim reply As String
        ' Integer division. Example: a 40-character PDU gives 19.
        length_smsc = (pdu.Length - 2) \ 2 - 0
        cmd = "+CMGS=" & String.Format("{0}", length_smsc)
        send_single_AT(cmd)
        Dim timestart As Date
        timestart = Now
        Do
            If checkPrompt("> ") Then
                send_single(pdu & Chr(26))
                Do
                    reply = read_next_reply()
                    If reply.StartsWith("+CMGS") Then
                        'messaggio inviato con successo
                        Return 0
                    End If
                    If isResultCodeError(reply) Or reply = "" Then
                        'errore o timeout
                        Return 1
                    End If
                Loop
            Else
                If mLastReplies.Count > 0 Then
                    'c'è una risposta. Siccome il prompt deve arrivare immediatamente
                    ' allora tutto quello che precede è una risposta diversa da prompt < CR><LF>
                    reply = read_next_reply()
                    If isResultCodeError(reply) Then
                        'errore
                        Return 1
                    End If
                End If
            End If
            If Now.Subtract(timestart).TotalMilliseconds > mTimeout Then
                'errore 
                Return 1
            End If

        Loop

    End Function

    ''' <summary>
    ''' Builds the PDU field by field. It starts with "00" (no SMSC address, so the modem's stored
    ''' centre is used), "11" as first octet and "00" as message reference. Then come the digit
    ''' count, the type "91", the swapped digit pairs, PID and DCS "00" for the default 7-bit
    ''' alphabet, validity "AA", the character count and the packed septets.
    ''' </summary>
    Private Function buildPDU(ByVal numTel As String, ByVal sms As String) As String
        Dim pdu As String
        'header pdu
        pdu = "001100" & String.Format("{0:X2}", numTel.Length) & "91"
        'Aggiungo il flag digits se necessario
        Dim strNumTel As String
        ' Odd digit counts get an F filler so digits pair up; the length octet still counts only
        ' the real digits.
        If numTel.Length Mod 2 <> 0 Then
            strNumTel = numTel & "F"
        Else
            strNumTel = numTel
        End If
        'numero pares/2
        Dim i As Integer
        ' Each pair is written low digit first: "1234567" becomes "1234567F" and is written as
        ' "214365F7", after a length of 07. The length is even here, so the Double bound is exact.
        For i = 0 To strNumTel.Length / 2 - 1
            pdu = pdu & strNumTel.Chars(i * 2 + 1) & strNumTel.Chars(i * 2)
        Next
        'se presente il flag f aggiunto è considerato parte del numero
        pdu = pdu & "0000" & "AA"
        ' The user-data length counts characters (septets), not packed octets.
        pdu = pdu & String.Format("{0:X2}", sms.Length)
        pdu = pdu & Septs(sms)
        Return pdu
    End Function

    ''' <summary>
    ''' Binary variant. It has the same header and address, then PID "00" and data-coding octet
    ''' "05", and writes each body byte as two hex characters.
    ''' </summary>
    Private Function buildPDU(ByVal numTel As String, ByVal sms As Byte()) As String
        Dim pdu As String
        'header pdu
        pdu = "001100" & String.Format("{0:X2}", numTel.Length) & "91"
        'Aggiungo il flag digits se necessario
        Dim strNumTel As String
        If numTel.Length Mod 2 <> 0 Then
            strNumTel = numTel & "F"
        Else
            strNumTel = numTel
        End If
        'numero pares/2
        Dim i As Integer
        For i = 0 To strNumTel.Length / 2 - 1
            pdu = pdu & strNumTel.Chars(i * 2 + 1) & strNumTel.Chars(i * 2)
        Next
        'se presente il flag f aggiunto è considerato parte del numero
        pdu = pdu & "0005" & "AA"
        'Aggiungo la lunghezza solo dei byte binari eliminando i primi 2 e
        ' il terminatore
        pdu = pdu & String.Format("{0:X2}", sms.Length - 2)
        ' Skips sms(0) and the last byte: a 6-byte array sends bytes 1 to 4 with length 04.
        For i = 1 To sms.Length - 2
            pdu = pdu & String.Format("{0:X2}", sms(i))
        Next
        Return pdu
    End Function

    ''' <summary>
    ''' Packs 7-bit characters into octets. Each output octet holds the rest of the current
    ''' character in its low bits and the low y+1 bits of the next character in its high bits. Every
    ''' eighth character fits whole into the seventh octet of its group. Example: "hi" (68, 69)
    ''' gives E8 then the carried 34, so "E834".
    ''' </summary>
    Private Function Septs(ByVal sms As String) As String
        Dim t As String = ""
        Dim x As Integer
        Dim y As Integer
        Dim b1 As Byte
        Dim b2 As Byte
        Dim b0 As Byte
        Dim st As Byte()
        Dim utf8 As New Text.UTF8Encoding
        y = 0
        st = utf8.GetBytes(sms)
        b1 = st(0)
        x = 1
        Do
            b2 = st(x)
            ' Low y+1 bits of the next character, shifted to the top of the octet.
            b0 = b2 And (Math.Pow(2, y + 1) - 1)
            b0 = b0 << (7 - y)
            ' The remaining high bits of the next character, shifted down to become the next
            ' octet's start.
            b2 = b2 And (255 - (Math.Pow(2, y + 1) - 1))
            b2 = b2 >> (y + 1)
            b1 = b1 + b0
            t += String.Format("{0:X2}", b1)
            b1 = b2
            y = y + 1
            ' After seven octets the carry is zero, so a fresh character is loaded and the index
            ' skips two. If no character is left, the string returns without a trailing octet.
            If y = 7 Then
                y = 0
                If x + 1 = sms.Length Then Return t
                b1 = st(x + 1)
                x = x + 2
            Else
                x = x + 1
            End If
            If x = sms.Length Then
                Exit Do
            End If
        Loop
        ' The last carried bits become the final octet.
        t += String.Format("{0:X2}", b1)
        Return t
    End Function

    ''' <summary>
    ''' Lists every stored message in text mode. Each +CMGL header is paired with the following
    ''' reply as its text, and only entries whose status starts with "REC are kept. The list is
    ''' cleared only after CMGF succeeds. Returns 0 on OK, and 1 on an error code or timeout, with
    ''' the entries parsed so far still in the list.
    ''' </summary>
    Public Function Ricevi_SMS(ByRef sms As ArrayList) As Integer
        resetReplies()
        Dim r As Integer
        r = send_AT_CMGF("1")
        If r <> 0 Then Return 1
        sms.Clear()
        Dim cmd As String
        Dim reply As String
        Dim data As String
        cmd = "+CMGL=""ALL"""
        send_single_AT(cmd)
        Do
            reply = read_next_reply()
            If isResultCodeOK(reply) Then
                'ok
                Return 0
            Else
                If reply.StartsWith("+CMGL") Then
                    ' The body line has no leading CR LF, so the parser's unframed branch queues
                    ' it right after its header.
                    data = read_next_reply()
                    Dim item As New clsSMS(reply)
                    ' clsSMS keeps the quotes around status, hence the leading quote in the test.
                    If item.status.StartsWith("""REC") Then
                        item.message = data
                        sms.Add(item)
                    End If
                Else
                    If isResultCodeError(reply) Or reply = "" Then
                        Return 1
                    End If
                End If
            End If
        Loop
    End Function

    ''' <summary>
    ''' Deletes by the storage index that clsSMS.index holds. It does not clear the queue first, so
    ''' an earlier leftover reply would be read before this one.
    ''' </summary>
    Public Function Cancella_SMS(ByVal index As Integer) As Integer
        Dim reply As String
        Dim cmd As String = "+CMGD=" & String.Format("{0}", index)
        send_single_AT(cmd)
        Do
            reply = read_next_reply()
            If isResultCodeOK(reply) Then
                'ok
                Return 0
            Else
                If isResultCodeError(reply) Or reply = "" Then
                    Return 1
                End If
            End If
        Loop
    End Function

    ''' <summary>
    ''' Turns echo off (ATE0) and then dials. It returns 0 on CONNECT. On an error or a call-failure
    ''' code it turns echo back on (ATE1) and returns 1 whatever ATE1 answers.
    ''' </summary>
    Public Function Connetti(ByVal numeroTelefono As String) As Integer
        resetReplies()
        Dim cmd As String
        Dim reply As String
        cmd = "E0"
        send_single_AT(cmd)
        Do
            reply = read_next_reply()
            If isResultCodeOK(reply) Then
                Dim timestart As Date
                timestart = Now
                cmd = "D" & numeroTelefono
                send_single_AT(cmd)
                Do
                    reply = read_next_reply()
                    ' Empty reads (each after mTimeout) fall through to the deadline check: with
                    ' 5000 and 90000 ms, roughly 18 empty reads fit before giving up.
                    If isResultCodeConnect(reply) Then
                        'ok
                        Return 0
                    Else
                        ' An OK after ATD counts as failure too, since isResultCall includes it.
                        If isResultCodeError(reply) Or isResultCall(reply) Then
                            cmd = "E1"
                            send_single_AT(cmd)
                            Do 'lettura risposte echo-mode off
                                reply = read_next_reply()
                                If isResultCodeOK(reply) Then
                                    Return 1
                                Else
                                    If isResultCodeError(reply) Or reply = "" Then
                                        'errore
                                        Return 1
                                    End If
                                End If
                            Loop
                        Else
                            If Now.Subtract(timestart).TotalMilliseconds > mTimeoutCall Then
                                Return 1
                            End If
                        End If
                    End If
                Loop
            Else
                If isResultCodeError(reply) Or reply = "" Then
                    'errore
                    Return 1
                End If
            End If
        Loop
    End Function

    ''' <summary>
    ''' Drops DTR for about 300 ms between two asserted states, relying on the modem to treat the
    ''' drop as hang-up. It reads no reply and always returns 0.
    ''' </summary>
    Public Function Disconnetti() As Integer
        mCom.setDTR(True)
        Threading.Thread.Sleep(300)
        mCom.setDTR(False)
        Threading.Thread.Sleep(300)
        mCom.setDTR(True)
        Return 0
    End Function

    Public Sub EnableRxHandler(ByVal en As Boolean)
        mEnableRx = en
    End Sub

    Public Sub EnableRxParser(ByVal en As Boolean)
        mEnableReplyParser = en
    End Sub

    ''' <summary>
    ''' Decodes the whole raw buffer and tests only its end, so it sees the prompt only while no
    ''' later bytes have arrived.
    ''' </summary>
    Public Function checkPrompt(ByVal p As String) As Boolean
        Dim prompt As String
        Dim read As String
        Dim t As New Text.UTF8Encoding
        prompt = p
        read = t.GetString(mRxBuffer)
        If read.EndsWith(prompt) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub send_single_AT(ByVal cmd As String)
        Dim toSend As String
        toSend = "AT" & cmd & mATterm
        send_single(toSend)
    End Sub

    ''' <summary>
    ''' Writes the string as UTF-8 bytes. The log masks the PIN, and the text and hex dump leave out
    ''' the final character (the CR or Ctrl-Z terminator).
    ''' </summary>
    Private Sub send_single(ByVal cmd As String)

        Dim t As New Text.UTF8Encoding
        mCom.Serial_Send(t.GetBytes(cmd))
        If Me.mLog Is Nothing Then
        ElseIf cmd.StartsWith("AT+CPIN=") Then
            Me.mLog.addEvent("Modem Send : --> AT+CPIN=****")
        Else
            Dim myhex As String = ""
            Dim i As Integer
            For i = 0 To t.GetBytes(cmd).Length - 2
                myhex &= "0x" & t.GetBytes(cmd)(i).ToString("X2") & " "
            Next
            Me.mLog.addEvent("Modem Send : --> " & cmd.Substring(0, cmd.Length - 1) & " HEX : " & myhex)
        End If
    End Sub

    ''' <summary>
    ''' Lists the dial outcomes that Connetti treats as a failed call.
    ''' </summary>
    Private Function isResultCall(ByVal r As String) As Boolean
        If r.StartsWith("OK") Or r.StartsWith("NO CARRIER") Or _
            r.StartsWith("NO DIALTONE") Or r.StartsWith("BUSY") Or _
            r.StartsWith("NO ANSWER") Then
            'call failed
            Return True
        Else
            Return False
        End If
    End Function

    Private Function isResultCodeOK(ByVal r As String) As Boolean
        If r.StartsWith("OK") Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function isResultCodeConnect(ByVal r As String) As Boolean
        If r.StartsWith("CONNECT") Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function isResultCodeError(ByVal r As String) As Boolean
        If r.StartsWith("ERROR") Or r.StartsWith("+CME ERROR") _
        Or r.StartsWith("+CMS ERROR") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Polls the queue under the lock with no sleep, returning and removing the head as UTF-8 text.
    ''' The mTimeout deadline counts from the call, not per poll.
    ''' </summary>
    Private Function read_next_reply() As String
        Dim t As New Text.UTF8Encoding
        Dim ret As String
        Dim starttime As DateTime = Now

        'se c'è una risposta parte la lettura e verifica dell'esito
        'altrimenti aspetto fino al timeout
        Do
            SyncLock mLastReplies
                If mLastReplies.Count > 0 Then
                    ret = t.GetString(CType(mLastReplies(0), Byte()))
                    mLastReplies.RemoveAt(0)
                    Return ret
                Else
                    If Now.Subtract(starttime).TotalMilliseconds > mTimeout Then
                        ret = ""
                        Return ret
                    End If
                End If
            End SyncLock
        Loop

    End Function

    ''' <summary>
    ''' Like the other send_AT_ helpers: 0 on OK, 1 on an error code or an empty read, and any other
    ''' reply skipped.
    ''' </summary>
    Private Function send_AT_CPIN(ByVal pin As String) As Integer
        Dim cmd As String
        Dim reply As String
        cmd = "+CPIN=""" & pin & """"
        send_single_AT(cmd)
        Do
            reply = read_next_reply()
            If isResultCodeOK(reply) Then
                'OK
                Return 0
            Else
                If isResultCodeError(reply) Or reply = "" Then
                    'errore
                    Return 1
                End If
            End If
        Loop
    End Function

    Private Function send_AT_CSCA(ByVal centroServizi As String) As Integer
        Dim cmd As String
        Dim reply As String
        cmd = "+CSCA=""" & centroServizi & """"
        send_single_AT(cmd)
        Do
            reply = read_next_reply()
            If isResultCodeOK(reply) Then
                'ok
                Return 0
            Else
                If isResultCodeError(reply) Or reply = "" Then
                    'errore
                    Return 1
                End If
            End If
        Loop
    End Function

    Private Function send_AT_CMGF(ByVal mode As String) As Integer
        Dim cmd As String
        Dim reply As String
        cmd = "+CMGF=" & mode
        send_single_AT(cmd)
        Do
            reply = read_next_reply()
            If isResultCodeOK(reply) Then
                'ok
                Return 0
            Else
                If isResultCodeError(reply) Or reply = "" Then
                    'errore
                    Return 1
                End If
            End If
        Loop
    End Function

    Private Function send_AT_CSDH(ByVal mode As String) As Integer
        Dim cmd As String
        Dim reply As String
        cmd = "+CSDH=" & mode
        send_single_AT(cmd)
        Do
            reply = read_next_reply()
            If isResultCodeOK(reply) Then
                'ok
                Return 0
            Else
                If isResultCodeError(reply) Or reply = "" Then
                    'errore
                    Return 1
                End If
            End If
        Loop
    End Function

    ''' <summary>
    ''' Clears queued replies only; bytes still in mRxBuffer are split and queued later.
    ''' </summary>
    Private Sub resetReplies()
        SyncLock mLastReplies
            Me.mLastReplies.Clear()
        End SyncLock
    End Sub

    Public Sub New()
        mCom = Nothing
        ' First poll after 1 s, run once; readRxModem schedules each next poll itself.
        mTimer = New Threading.Timer(AddressOf Me.readRxModem, Nothing, 1000, Threading.Timeout.Infinite)
    End Sub

    Private Sub readRxModem(ByVal state As Object)
        Dim rxByte() As Byte
        If Not mCom Is Nothing Then
            If mCom.Serial_isOpen And mEnableRx Then
                rxByte = mCom.Serial_Receive()
                If rxByte.Length > 0 Then
                    ' Grows the buffer to hold the new bytes after the existing count.
                    ReDim Preserve mRxBuffer(mNRxBuffer + rxByte.Length - 1)
                    Dim i As Integer
                    For i = 0 To rxByte.Length - 1
                        mRxBuffer(i + mNRxBuffer) = rxByte(i)
                    Next
                    mNRxBuffer += rxByte.Length
                End If
            End If
        End If
        ' At least three bytes are needed before a terminator can be found after content.
        If mEnableReplyParser And mNRxBuffer > 2 Then
            Dim i As Integer
            ' Framed reply: after the leading CR LF, the next CR LF ends the body. For CR LF "OK"
            ' CR LF, i is 4, the body is the 2 bytes "OK", and the empty rest becomes the buffer.
            If mRxBuffer(0) = 13 And mRxBuffer(1) = 10 Then
                ' The loop stops at count - 2 so i + 1 stays in range.
                For i = 2 To mNRxBuffer - 2
                    If mRxBuffer(i) = 13 And mRxBuffer(i + 1) = 10 Then
                        ReDim rxByte(i - 3)
                        Dim j As Integer
                        For j = 0 To rxByte.Length - 1
                            rxByte(j) = mRxBuffer(2 + j)
                        Next
                        SyncLock mLastReplies
                            mLastReplies.Add(rxByte)
                        End SyncLock
                        If Not mLog Is Nothing Then
                            Dim myhex As String = ""
                            Dim i1 As Integer
                            Dim t As New Text.UTF8Encoding()
                            For i1 = 0 To rxByte.Length - 1
                                myhex &= "0x" & rxByte(i1).ToString("X2") & " "
                            Next
                            mLog.addEvent("Modem Receive : <-- " & t.GetString(rxByte) & " HEX : " & myhex)
                        End If
                        ReDim rxByte(mRxBuffer.Length - i - 3)
                        For j = 0 To rxByte.Length - 1
                            rxByte(j) = mRxBuffer(i + 2 + j)
                        Next
                        mRxBuffer = rxByte
                        mNRxBuffer = mRxBuffer.Length
                        ' Only one reply is split per tick, so a burst drains at one reply per 100
                        ' ms.
                        Exit For
                    End If
                Next
            Else
                ' No leading CR LF: the bytes up to the first CR are either an echoed command (CR
                ' not followed by LF) or a reply line such as an SMS body (CR LF).
                For i = 0 To mNRxBuffer - 1
                    If mRxBuffer(i) = 13 Then
                        ' A CR as the last byte waits for the next tick to know whether LF
                        ' follows.
                        If i < mNRxBuffer - 1 Then
                            ' Example: "AT" CR CR LF "OK" CR LF drops the "AT" echo and leaves CR
                            ' LF "OK" CR LF for the framed branch. PIN echoes are dropped without
                            ' logging.
                            If mRxBuffer(i + 1) <> 10 Then
                                'Echo eventuale sconosciuto
                                If Not mLog Is Nothing AndAlso Text.Encoding.UTF8.GetString(mRxBuffer, 0, i).IndexOf("+CPIN=") < 0 Then
                                    Dim myhex As String = ""
                                    Dim i1 As Integer
                                    Dim t As New Text.UTF8Encoding()
                                    For i1 = 0 To i - 1
                                        myhex &= "0x" & mRxBuffer(i1).ToString("X2") & " "
                                    Next
                                    mLog.addEvent("Modem Echo Receive : <-- " & t.GetString(mRxBuffer, 0, i) & " HEX : " & myhex)
                                End If
                                ReDim rxByte(mRxBuffer.Length - i - 2)
                                Dim j As Integer
                                For j = 0 To rxByte.Length - 1
                                    rxByte(j) = mRxBuffer(i + j + 1)
                                Next
                                mRxBuffer = rxByte
                                mNRxBuffer = mRxBuffer.Length
                                Exit For
                            Else
                                ReDim rxByte(i - 1)
                                Dim j As Integer
                                For j = 0 To rxByte.Length - 1
                                    rxByte(j) = mRxBuffer(j)
                                Next
                                SyncLock mLastReplies
                                    mLastReplies.Add(rxByte)
                                End SyncLock
                                If Not mLog Is Nothing Then
                                    Dim myhex As String = ""
                                    Dim i1 As Integer
                                    Dim t As New Text.UTF8Encoding()
                                    For i1 = 0 To rxByte.Length - 1
                                        myhex &= "0x" & rxByte(i1).ToString("X2") & " "
                                    Next
                                    mLog.addEvent("Modem Receive : <-- " & t.GetString(rxByte) & " HEX : " & myhex)
                                End If
                                'New Byte
                                ReDim rxByte(mRxBuffer.Length - i - 3)
                                For j = 0 To rxByte.Length - 1
                                    rxByte(j) = mRxBuffer(i + 2 + j)
                                Next
                                mRxBuffer = rxByte
                                mNRxBuffer = mRxBuffer.Length
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
        End If
        ' Re-arms 100 ms after this tick finishes, whatever happened above.
        mTimer = New Threading.Timer(AddressOf Me.readRxModem, Nothing, 100, Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Drops unsplit bytes only; replies already in mLastReplies remain.
    ''' </summary>
    Public Sub flushRxBuffer()
        mRxBuffer = New Byte() {}
        mNRxBuffer = 0
    End Sub

End Class
