' Stand-in for OpenPOP.POP3.POPClient (OpenPOP is served by no registry): only the members that
' Controlli's clsPOP3 calls, each handed on to MailKit's Pop3Client.
Namespace OpenPOP.POP3
    Public Class POPClient
        Private mClient As New MailKit.Net.Pop3.Pop3Client

        Public Property ReceiveTimeOut As Integer
        Public Property SendTimeOut As Integer

        Public Sub Connect(ByVal server As String, ByVal port As Integer)
            mClient.Timeout = Math.Max(ReceiveTimeOut, SendTimeOut)
            mClient.Connect(server, port, MailKit.Security.SecureSocketOptions.None)
        End Sub

        Public Sub Authenticate(ByVal user As String, ByVal password As String)
            mClient.Authenticate(user, password)
        End Sub

        ' Like the original, it may be called when no connection is open.
        Public Sub Disconnect()
            If mClient.IsConnected Then mClient.Disconnect(True)
        End Sub

        Public Function GetMessageCount() As Integer
            Return mClient.GetMessageCount()
        End Function

        ' index is 1-based, as the POP3 protocol counts. Controlli asks only for whole messages
        ' (headersOnly False), so the whole message is always fetched.
        Public Function GetMessage(ByVal index As Integer, ByVal headersOnly As Boolean) As OpenPOP.MIMEParser.Message
            Return New OpenPOP.MIMEParser.Message(mClient.GetMessage(index - 1))
        End Function

        ' Marks every message for deletion; the server removes them when the session ends. An
        ' empty mailbox has nothing to mark.
        Public Sub DeleteAllMessages()
            If mClient.Count > 0 Then mClient.DeleteMessages(0, mClient.Count)
        End Sub
    End Class
End Namespace
