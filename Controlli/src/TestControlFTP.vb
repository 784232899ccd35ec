''' <summary>
''' Test form that points the shared clsFTP at the address and credentials typed by the user. It
''' lists the remote root into a tree or removes a fixed remote directory, and shows the messages
''' queued in the shared clsLog in a text box on each timer tick. Load must run first so that the
''' client writes into that log and the tree icons exist.
''' </summary>
Public Class TestControlFTP

    Dim mFtp As New clsFTP()
    Private mLog As New clsLog(100)

    Private Sub AggiornaLog()
        ' Drains the queue: each pass appends one message, and the loop stops at the first empty
        ' result.
        While 1
            Dim msg As String = mLog.getLog()
            If msg = "" Then Exit Sub
            txtLog.Text = txtLog.Text & msg & ControlChars.CrLf
        End While
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Me.AggiornaLog()
    End Sub

    Private Sub btnClearLog_Click(sender As Object, e As EventArgs) Handles btnClearLog.Click
        txtLog.Text = ""
    End Sub

    Private Sub TestControlFTP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mFtp.setLog(mLog)
        Timer1.Start()

        ' Index 0 marks files and index 1 marks directories, matching the choice made when the
        ' tree is filled.
        ImageList1.Images.Clear()
        ImageList1.Images.Add(System.Drawing.SystemIcons.Hand)
        ImageList1.Images.Add(System.Drawing.SystemIcons.Asterisk)

    End Sub

    Private Sub btnGetDir_Click(sender As Object, e As EventArgs) Handles btnGetDir.Click
        'legge la dir in sola memoria per verificarne il contenuto
        mFtp.setFTPserver(txtAddr.Text, txtLogin.Text, txtPsw.Text, 10000)
        Dim rDir() As String = New String() {}
        mFtp.Get_Dir_Files("/", rDir, False)

        remoteDir.Nodes.Clear()
        remoteDir.PathSeparator = "/"

        For i As Integer = 0 To rDir.Length - 1
            Dim item As New TreeNode(getFTPName(rDir(i)))

            ' Lines of the detailed listing that begin with "d" are treated as directories.
            If rDir(i).StartsWith("d") Then
                item.ImageIndex = 1
                item.StateImageIndex = 1
                item.SelectedImageIndex = 1
            Else
                item.ImageIndex = 0
                item.StateImageIndex = 0
                item.SelectedImageIndex = 0
            End If
            remoteDir.Nodes.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' The name is the text after the last space, so "-rw-r--r-- 1 u g 512 a.txt" yields "a.txt".
    ''' </summary>
    Private Function getFTPName(ByRef f As String) As String
        Return f.Substring(f.LastIndexOf(" ") + 1)
    End Function

    Private Sub btnDelDir_Click(sender As Object, e As EventArgs) Handles btnDelDir.Click
        mFtp.setFTPserver(txtAddr.Text, txtLogin.Text, txtPsw.Text, 10000)
        mFtp.Delete_Dir("/PROVAMAX/", False)
    End Sub

End Class
