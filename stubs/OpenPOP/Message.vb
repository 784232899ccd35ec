' Stand-in for OpenPOP.MIMEParser.Message (OpenPOP is served by no registry): only the members that
' Controlli's clsPOP3 and TestControlPOP3 call, read from a MimeKit message.
Namespace OpenPOP.MIMEParser
    Public Class Message
        Private mMessage As MimeKit.MimeMessage

        Public Sub New(ByVal message As MimeKit.MimeMessage)
            mMessage = message
        End Sub

        Public ReadOnly Property Subject As String
            Get
                Return mMessage.Subject
            End Get
        End Property

        ' The text of each text part of the message, in order, with the message's CRLF line ends
        ' (MimeKit's text has LF line ends only).
        Public ReadOnly Property MessageBody As ArrayList
            Get
                Dim bodies As New ArrayList
                For Each part In mMessage.BodyParts
                    Dim text = TryCast(part, MimeKit.TextPart)
                    If text IsNot Nothing Then bodies.Add(text.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
                Next
                Return bodies
            End Get
        End Property

        ' The whole message as it came from the server, headers and MIME parts.
        Public Overrides Function ToString() As String
            Return mMessage.ToString()
        End Function

        Public Sub SaveToMIMEEmailFile(ByVal file As String, ByVal replaceExisting As Boolean)
            If Not replaceExisting AndAlso IO.File.Exists(file) Then Return
            mMessage.WriteTo(file)
        End Sub
    End Class
End Namespace
