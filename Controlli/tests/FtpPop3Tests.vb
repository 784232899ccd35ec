Imports System.IO
Imports System.Linq
Imports Controlli

''' <summary>
''' Against the real servers that servers/start.sh starts on 127.0.0.1: vsftpd for ftpuser and
''' dovecot's POP3 for user01, both with the password below.
''' </summary>
Public Class FtpPop3Tests
    Private Const Password = "controlli"
    ''' <summary>
    ''' All clients share one log of up to 100 entries. Logged drains it, and that draining also
    ''' discards older messages.
    ''' </summary>
    Private ReadOnly mLog As New clsLog(100)

    Private Function Ftp(Optional psw As String = Password) As clsFTP
        Dim client As New clsFTP
        client.setLog(mLog)
        client.setFTPserver("127.0.0.1", "ftpuser", psw, 10000)
        Return client
    End Function

    ''' <summary>
    ''' getLog returns "" once the queue is empty, so this loop collects every entry, oldest first,
    ''' and leaves the log empty.
    ''' </summary>
    Private Function Logged() As String
        Dim all As New Text.StringBuilder
        Dim s = mLog.getLog()
        Do While s <> ""
            all.AppendLine(s)
            s = mLog.getLog()
        Loop
        Return all.ToString()
    End Function

    <Fact>
    Public Sub FtpUploadsDownloadsListsAndDeletes()
        Dim client = Ftp()
        Dim local = Path.GetTempFileName()
        Dim back = Path.GetTempFileName()
        ' 3000 bytes of the values 0 to 250, repeated, compared byte for byte after the upload and
        ' download.
        Dim data = Enumerable.Range(0, 3000).Select(Function(i) CByte(i Mod 251)).ToArray()
        File.WriteAllBytes(local, data)
        ' Removes any /jobs left by an earlier run. The following Logged() throws away that
        ' cleanup's messages, so the final check sees only this test's operations.
        client.Delete_Dir_All("/jobs")
        Logged()

        ' The calls return 0 on success and 1 on failure. The second delete of a.bin fails because
        ' the file is gone, and Delete_Dir fails because b.bin is still inside. Delete_Dir_All
        ' then removes both the file and the nested folder.
        Assert.Equal(0, client.Make_Dir("/jobs"))
        Assert.Equal(0, client.Send_Files({local, local}, {"/jobs/a.bin", "/jobs/b.bin"}))
        Assert.Equal(0, client.Get_Files({"/jobs/a.bin"}, {back}))
        Assert.Equal(data, File.ReadAllBytes(back))
        Dim listing() As String = {}
        ' Get_Dir_Files fills the array it is given; each entry ends with a space and the name,
        ' which the root listing check relies on.
        Assert.Equal(0, client.Get_Dir_Files("/jobs", listing))
        Assert.Equal(2, listing.Length)
        Assert.Equal(0, client.Delete_Files({"/jobs/a.bin"}))
        Assert.Equal(1, client.Delete_Files({"/jobs/a.bin"}))
        Assert.Equal(1, client.Delete_Dir("/jobs"))
        Assert.Equal(0, client.Make_Dir("/jobs/inner"))
        Assert.Equal(0, client.Delete_Dir_All("/jobs"))
        Assert.Equal(0, client.Get_Dir_Files("/", listing))
        Assert.DoesNotContain(listing, Function(line) line.EndsWith(" jobs"))
        Assert.Equal(0, client.Close())

        Dim log = Logged()
        ' Both success and failure messages are expected, each followed by " : ", because both
        ' kinds of outcome happened above.
        For Each message In {"Upload done", "Download done", "Downloaded file saved", "Directory listing done",
                             "Delete done", "Delete error", "Directory delete done", "Directory delete error",
                             "Directory creation done"}
            Assert.Contains(message & " : ", log)
        Next
    End Sub

    <Fact>
    Public Sub FtpWrongPasswordIsLogged()
        Dim listing() As String = {}
        Assert.Equal(1, Ftp("wrong").Get_Dir_Files("/", listing))
        Assert.Contains("Directory listing error : ", Logged())
    End Sub

    <Fact>
    Public Sub FtpControlListsTheTreeAndDeletesProvamax()
        ' The trailing slash still creates PROVAMAX at the root; the control's delete button is
        ' expected to remove exactly that folder.
        Ftp().Make_Dir("/PROVAMAX/")
        Dim ctl As New TestControlFTP
        Using Gui.Host(ctl)
            ctl.txtAddr.Text = "127.0.0.1"
            ctl.txtPsw.Text = Password
            ctl.btnGetDir.PerformClick()
            ' Node names must come trimmed of the listing's column spacing. A folder node carries
            ' ImageIndex 1.
            Assert.DoesNotContain(ctl.remoteDir.Nodes.Cast(Of TreeNode), Function(n) n.Text.StartsWith(" "))
            Dim folder = ctl.remoteDir.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "PROVAMAX")
            Assert.Equal(1, folder.ImageIndex)
            ctl.btnDelDir.PerformClick()
            ctl.btnGetDir.PerformClick()
            Assert.DoesNotContain(ctl.remoteDir.Nodes.Cast(Of TreeNode), Function(n) n.Text = "PROVAMAX")
            Gui.Pump(300)
            Assert.Contains("Directory delete done : ftp://127.0.0.1/PROVAMAX/", ctl.txtLog.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Deletes every file under Maildir, in new and any sibling folders, and then writes count
    ''' messages into new. Ticks plus M{n} keep the file names distinct, and message n reads "Meter
    ''' n" and "Reading 1n", so message 2 contains "Reading 12".
    ''' </summary>
    Private Shared Sub PutMessages(count As Integer)
        Dim box = "/tmp/controlli-mail/user01/Maildir/new"
        For Each old In Directory.GetFiles(Path.GetDirectoryName(box), "*", SearchOption.AllDirectories)
            File.Delete(old)
        Next
        For n = 1 To count
            File.WriteAllText(Path.Combine(box, String.Format("{0}.M{1}P1.test", Date.Now.Ticks, n)),
                              String.Format("From: meter{0}@example.com" & vbCrLf & "Subject: Test {0}" & vbCrLf & vbCrLf &
                                            "Meter {0}" & vbCrLf & "Reading 1{0}" & vbCrLf, n))
        Next
    End Sub

    <Fact>
    Public Sub Pop3ControlGetsReadsAndShowsMessages()
        PutMessages(2)
        Dim ctl As New TestControlPOP3
        Using Gui.Host(ctl)
            ctl.txtAddr.Text = "127.0.0.1"
            ctl.txtPsw.Text = Password
            ctl.btnGetEmails.PerformClick()
            Assert.True(ctl.numReadEmail.Enabled)
            ' The selector's maximum equals the number of fetched messages; numbering starts at 1.
            Assert.Equal(2, ctl.numReadEmail.Maximum)
            ctl.numReadEmail.Value = 2
            ctl.btnReadEmail.PerformClick()
            Assert.Contains("Meter 2", ctl.txtEmail.Text)
            Assert.Contains("Reading 12", ctl.txtEmail.Text)
            ' btnToString shows the whole message with headers, where the subject line appears.
            ctl.btnToString.PerformClick()
            Assert.Contains("Subject: Test 2", ctl.txtEmail.Text)

            ' The server's copies were deleted by the fetch.
            ctl.btnGetEmails.PerformClick()
            Assert.False(ctl.numReadEmail.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Pop3SavesAMessageAndAWrongPasswordGivesMinusOne()
        PutMessages(1)
        Dim pop3 As New clsPOP3
        ' A failed login gives -1, which is distinct from 0 for an empty mailbox.
        pop3.setPOP3server("127.0.0.1", 110, "user01", "wrong", 5000)
        Assert.Equal(-1, pop3.getPOP3emails())
        pop3.setPOP3server("127.0.0.1", 110, "user01", Password, 5000)
        Assert.Equal(1, pop3.getPOP3emails())
        Assert.Equal("Test 1", pop3.getEmailSubject(1))
        ' The body comes back as lines, including an empty last one after the final CRLF.
        Assert.Equal({"Meter 1", "Reading 11", ""}, pop3.getEmailBody(1).Cast(Of String))
        Dim eml = Path.GetTempFileName()
        pop3.getEmailMessage(1).SaveToMIMEEmailFile(eml, True)
        Assert.Contains("Subject: Test 1", File.ReadAllText(eml))
        ' The fetch deleted the message: the mailbox is empty.
        Assert.Equal(0, pop3.getPOP3emails())
    End Sub
End Class
