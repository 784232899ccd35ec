''' <summary>
''' Holds one listed SMS as strings. The string constructor takes index, status, sender and
''' timestamp from a text-mode +CMGL header line, and Ricevi_SMS fills message from the next reply.
''' Status, sender and timestamp keep their double quotes.
''' </summary>
Public Class clsSMS
    Public index As String
    Public sender As String
    Public timeStamp As String 'yy/mm/dd,hh:mm:ss
    Public status As String
    Public message As String

    Public Sub New()
        index = ""
        message = ""
        sender = ""
        status = ""
        timeStamp = ""
    End Sub

    Public Sub New(ByVal cmgl_item As String)

        'CMGL: <index>,<stat>,<oa/da>,[alpha],[<scts>][,<tooa/toda>,
        '<length>]<CR><LF><data> 
        Dim l As String
        Dim p As Integer
        l = cmgl_item.Substring(cmgl_item.IndexOf(":") + 1)
        'index
        p = l.IndexOf(",")
        index = l.Substring(0, p).Trim
        l = l.Substring(p + 1)
        'status
        p = l.IndexOf(",")
        status = l.Substring(0, p)
        l = l.Substring(p + 1)
        'Sender
        p = l.IndexOf(",")
        sender = l.Substring(0, p)
        l = l.Substring(p + 1)
        'Alpha
        p = l.IndexOf(",")
        l = l.Substring(p + 1)
        'timestamp
        p = l.IndexOf(""""c)
        p = l.Substring(p + 1).IndexOf(""""c)
        timeStamp = l.Substring(0, p + 2)

    End Sub

End Class
