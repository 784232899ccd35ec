''' <summary>
''' Drives a serial modem for manual testing: it lists serial ports, opens one at a chosen speed,
''' and runs whichever modem operation matches the selected tab. On load the modem is given the log
''' and the serial object, so every modem call goes through that port and writes into the same log.
''' A timer drains that log into the text box on each tick. Controls are shown and hidden so that
''' ports must be listed and one opened before the tabs and Send appear, and closing the port hides
''' them again.
''' </summary>
Public Class TestControlModem

    Dim mCom As New clsSeriale
    Dim mModem As New clsModem
    Dim mLog As New clsLog(100)

    Private Sub TestControlModem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnGetSerialPorts.Visible = True
        btnOpen.Visible = False
        btnClose.Visible = False
        TabControl1.Visible = False
        btnSend.Visible = False
        cmbBaudRate.Visible = False
        Label4.Visible = False
        ' Both are attached before the timer starts, so the modem writes into the same log the
        ' timer reads.
        mModem.setLog(mLog)
        mModem.Modem_setSerial(mCom)
        Timer1.Start()
    End Sub

    Private Sub btnGetSerialPorts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSerialPorts.Click
        Dim ports() As String
        ports = mCom.Get_Serial()
        cmbPorts.Items.Clear()
        For i As Integer = 0 To ports.Length - 1
            cmbPorts.Items.Add(ports(i))
        Next
        If ports.Length > 0 Then
            cmbPorts.SelectedIndex = 0
        End If
        ' Open is offered only when no port is open, so listing ports again while connected does
        ' not allow a second open.
        btnOpen.Visible = Not btnClose.Visible
        cmbBaudRate.Visible = True
        Label4.Visible = True
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' A port and a speed must be selected in the lists; otherwise nothing happens.
        ' Line settings are fixed at 8 data bits, no parity, one stop bit and no handshake.
        If cmbPorts.SelectedIndex < 0 OrElse cmbBaudRate.SelectedIndex < 0 Then Exit Sub
        mCom.Serial_Open(CStr(cmbPorts.Items(cmbPorts.SelectedIndex)), CInt(cmbBaudRate.Items(cmbBaudRate.SelectedIndex)), IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, 1000, IO.Ports.Handshake.None)
        btnOpen.Visible = False
        btnClose.Visible = True
        TabControl1.Visible = True
        btnSend.Visible = True
        ' The speed list is locked while the port is open and unlocked on close, but the port list
        ' stays enabled.
        cmbBaudRate.Enabled = False
    End Sub

    Private Sub AggiornaLog()
        Dim linea As String
        ' Reads entries until getLog returns an empty string and appends each one with CRLF, so an
        ' empty entry also ends the loop; txtLog keeps growing until Clear Log is pressed.
        Do
            linea = mLog.getLog
            If linea = "" Then
                Exit Sub
            Else
                txtLog.Text = txtLog.Text + linea + ControlChars.CrLf
            End If
        Loop
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        mCom.Serial_Close()
        btnOpen.Visible = True
        btnClose.Visible = False
        TabControl1.Visible = False
        btnSend.Visible = False
        cmbBaudRate.Enabled = True
    End Sub

    Private Sub btnClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearLog.Click
        txtLog.Text = ""
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        AggiornaLog()
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim Tab As Integer
        ' The tab index picks the operation: 0 configure, 1 raw AT, 2 send SMS, 3 read SMS, 4
        ' call, 5 hang up, 6 delete; any other index does nothing.
        Tab = TabControl1.SelectedIndex
        If Tab = 0 Then
            ' Passes the service-centre and PIN fields, an empty string and 5000; a nonzero return
            ' counts as failure, as for every modem call below.
            If mModem.Set_Modem_Config(txtCentroServizi.Text, txtPin.Text, "", 5000) <> 0 Then
                MessageBox.Show("Error on configuring Modem", "Error", MessageBoxButtons.OK)
            End If
        ElseIf Tab = 1 Then
            If mModem.Send_AT(txtSendAT.Text) <> 0 Then
                MessageBox.Show("Error on sending AT command", "Error", MessageBoxButtons.OK)
            End If
            ' The reply is read even when Send_AT reported an error, so the reply box is updated
            ' either way.
            txtReplySendAT.Text = mModem.Get_Next_Reply()
        ElseIf Tab = 2 Then
            If mModem.Invia_SMS(txtSMSnumb.Text, txtSMS.Text) <> 0 Then
                MessageBox.Show("Error on sending SMS", "Error", MessageBoxButtons.OK)
            End If
        ElseIf Tab = 3 Then
            Dim sms As New ArrayList
            If mModem.Ricevi_SMS(sms) <> 0 Then
                MessageBox.Show("Error on receiving SMS", "Error", MessageBoxButtons.OK)
            End If
            ' Whatever Ricevi_SMS put in the list is shown even after an error, one message per
            ' line as index, sender, timestamp, colon, text.
            txtRcvSMS.Text = ""
            For i As Integer = 0 To sms.Count - 1
                Dim mSMS As clsSMS = CType(sms(i), clsSMS)
                Dim str As String = mSMS.index + " " + mSMS.sender + " " + mSMS.timeStamp + " : " + mSMS.message
                txtRcvSMS.Text = txtRcvSMS.Text + str + ControlChars.CrLf
            Next
        ElseIf Tab = 4 Then
            If mModem.Connetti(txtCallNumb.Text) <> 0 Then
                MessageBox.Show("Error on Calling", "Error", MessageBoxButtons.OK)
            End If
        ElseIf Tab = 5 Then
            If mModem.Disconnetti() <> 0 Then
                MessageBox.Show("Error on End call", "Error", MessageBoxButtons.OK)
            End If
        ElseIf Tab = 6 Then
            ' The message number must parse as an Integer, or an error is shown and no
            ' command is sent.
            Dim numSMS As Integer
            If Not Integer.TryParse(txtDelSMSnumb.Text, numSMS) Then
                MessageBox.Show("Invalid SMS number", "Error", MessageBoxButtons.OK)
            ElseIf mModem.Cancella_SMS(numSMS) <> 0 Then
                MessageBox.Show("Error on Delete SMS", "Error", MessageBoxButtons.OK)
            End If
        End If
    End Sub

End Class
