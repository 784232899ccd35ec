Imports OpenPOP
Imports OpenPOP.POP3
Imports OpenPOP.MIMEParser

''' <summary>
''' Keeps the messages of the last fetch in memory, keyed "msg" plus the server's 1-based index,
''' because the server copies are deleted once they have been read.
''' </summary>
Public Class clsPOP3
    Dim mClient As New OpenPOP.POP3.POPClient
    Dim mLog As clsLog
    Private mUser As String = ""
    Private mPsw As String = ""
    Private mTimeout As Integer = 5000
    Private mRetry As Integer = 3
    Private mServer As String = ""
    Private mTcpPort As Integer = 110
    Private msgs As New Hashtable

    Public Sub setLog(ByRef log As clsLog)
        mLog = log
    End Sub
    Public Sub addLog(ByVal msg As String)
        If mLog IsNot Nothing Then
            mLog.addEvent(msg)
        End If
    End Sub

    'metodo per configurazione POP3
    Public Sub setPOP3server(ByVal srv As String,
                             Optional ByVal tcpPort As Integer = 110,
                             Optional ByVal user As String = "",
                             Optional ByVal psw As String = "",
                             Optional ByVal tmo As Integer = 5000)
        mServer = srv
        mTcpPort = tcpPort
        mUser = user
        mPsw = psw
        mTimeout = tmo
    End Sub

    ' metodo per ricezione email: ritorna il numero di EMAIL o -1 se errore (nessuna EMAIL) 
    Public Function getPOP3emails() As Integer
        Try
            Dim numEmail = 0
            ' Cleared before connecting, so a failed fetch never returns messages from an earlier
            ' call; a failure partway can still leave some messages of this fetch.
            msgs.Clear()

            'inizializzazione oggetto clsPOP3
            mClient.Disconnect()
            'imposto il timeout
            mClient.ReceiveTimeOut = mTimeout
            mClient.SendTimeOut = mTimeout
            'connessione al server POP3
            mClient.Connect(mServer, mTcpPort)
            'autenticazione (di connessione)
            mClient.Authenticate(mUser, mPsw)

            'ricavo le EMAIL
            ' NB: gli indici dei messaggi vanno da 1...n (non zero based) 
            numEmail = mClient.GetMessageCount()
            'il LOOP avviene da UBOUND (il piu' recente) a LBOUND (quello meno ..)
            For i = numEmail To 1 Step -1
                ' Newest first; the key keeps the server index, so "msg1" is still the server's
                ' first message.
                Dim eml = mClient.GetMessage(i, False)
                If eml IsNot Nothing Then
                    ' A message that comes back as Nothing is skipped, leaving a gap in the keys
                    ' that the getters report as Nothing or "".
                    msgs.Add("msg" + i.ToString, eml)
                End If
            Next

            'cancello tutte le mail lette (compresi errori)
            mClient.DeleteAllMessages()
            mClient.Disconnect()
            ' This is the server count, not the number stored, so it includes skipped messages.
            Return numEmail
        Catch ex As Exception
            ' Any failure, including connect or sign-in, gives -1; if it happens before
            ' DeleteAllMessages the messages stay on the server.
            Return -1
        End Try
    End Function
    Public Function getEmailMessage(ByVal index As Integer) As Message
        Try
            ' A missing key gives Nothing from the Hashtable, so an unknown index returns Nothing.
            Dim eml = CType(msgs.Item("msg" + index.ToString), Message)
            Return eml
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ' un indice non e' "zero-based"
    Public Function getEmailBody(ByVal index As Integer) As ArrayList
        Try
            Dim eml = CType(msgs.Item("msg" + index.ToString), Message)

            'leggo il BODY 
            Dim body As String = eml.MessageBody(0)
            'estraggo gli elementi del body
            Dim arsplit = body.Replace(vbCrLf, vbCr).Split(vbCr)
            'per debug (mi converto in ARRAYLIST)
            Dim arBody As New ArrayList(arsplit.Length)
            For i As Integer = 0 To arsplit.Length - 1 Step 1
                arBody.Add(arsplit(i))
            Next
            Return arBody
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function getEmailSubject(ByVal index As Integer) As String
        Try
            Dim eml = CType(msgs.Item("msg" + index.ToString), Message)
            Return eml.Subject
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
