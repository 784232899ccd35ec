Imports OpenPOP.MIMEParser

''' <summary>
''' A form that fetches a POP3 mailbox through one clsPOP3 instance, then shows or saves one stored
''' message at a time. Get Emails must run first: it fills the wrapper and sets the selector's
''' 1-based range, and the other buttons look up the selected index in what that fetch stored.
''' </summary>
Public Class TestControlPOP3

    Dim mPop3 As New clsPOP3

    Private Sub btnGetEmails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetEmails.Click
        ' Only the server, login and password come from the form; port 110 and the 5000 ms timeout
        ' are fixed.
        mPop3.setPOP3server(txtAddr.Text, 110, txtLogin.Text, txtPsw.Text, 5000)
        Dim n = mPop3.getPOP3emails()
        ' Both 0 (empty mailbox) and -1 (error) disable reading.
        If n > 0 Then
            numReadEmail.Minimum = 1
            ' The selector range matches the 1-based keys, but an index of a skipped message gives
            ' nothing to show.
            numReadEmail.Maximum = n
            numReadEmail.Value = 1
            numReadEmail.Enabled = True
            txtEmail.Enabled = True
            txtEmail.Text = ""
        Else
            numReadEmail.Minimum = 0
            numReadEmail.Maximum = 0
            numReadEmail.Enabled = False
            txtEmail.Enabled = False
            txtEmail.Text = ""
        End If
    End Sub

    Private Sub btnReadEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadEmail.Click
        Dim arr = mPop3.getEmailBody(numReadEmail.Value)
        ' Cleared before the Nothing check, so a missing message leaves the box empty rather than
        ' showing the previous one.
        txtEmail.Text = ""
        If arr Is Nothing Then Exit Sub
        For k = 1 To arr.Count
            ' Each body line gets CRLF back, so the text ends with a line break.
            txtEmail.AppendText(arr(k - 1) & vbCrLf)
        Next
    End Sub

    Private Sub btnToString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToString.Click
        Dim email = mPop3.getEmailMessage(numReadEmail.Value)
        If email Is Nothing Then Exit Sub
        txtEmail.Text = email.ToString
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim email = mPop3.getEmailMessage(numReadEmail.Value)
        If email Is Nothing Then Exit Sub
        ' Nothing is written unless the user confirms the dialog.
        Dim sdBox As New SaveFileDialog
        If sdBox.ShowDialog() = DialogResult.OK Then
            email.SaveToMIMEEmailFile(sdBox.FileName, True)
        End If
    End Sub
End Class
