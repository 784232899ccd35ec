Imports System.Linq
Imports Controlli

Public Class SerialModemTests
    ''' <summary>
    ''' Resolved against StandIn.Root and run under mono on the program side of the pty pair.
    ''' </summary>
    Private Const ModemExe = "stubs/ModemStandIn/bin/Debug/net48/ModemStandIn.exe"

    <Fact>
    Public Sub SerialControlSendsReceivesAndLogs()
        Using modem As New StandIn("/dev/ttyUSB10", ModemExe)
            Dim ctl As New TestControlSeriale
            Using Gui.Host(ctl)
                Gui.OpenPort(ctl.cmbPorts, ctl.cmbBaudRate, ctl.btnGetSerialPorts, ctl.btnOpen, modem.Device)
                ' Listing the ports again while the port is open keeps Open hidden.
                ctl.btnGetSerialPorts.PerformClick()
                Assert.False(ctl.btnOpen.Visible)
                ' The decimal bytes 65 84 13 are sent as 0x41 0x54 0x0D, the "AT" CR in the
                ' modem's reply check.
                ctl.txtSend.Text = "65 84 13"
                ctl.btnSend.PerformClick()
                ' Gives the modem time to echo and answer before the receive buffer is read.
                Gui.Pump(700)
                ctl.btnRcv.PerformClick()
                ' The modem received "AT" CR: it echoes it and answers OK.
                Assert.Equal(" 0x41 0x54 0x0D 0x0D 0x0A 0x4F 0x4B 0x0D 0x0A", ctl.txtRcv.Text)
                ctl.btnClearRcv.PerformClick()
                Assert.Equal("", ctl.txtRcv.Text)
                Gui.Pump(300)
                Assert.Contains("Serial Send : --> 0x41 0x54 0x0D", ctl.txtLog.Text)
                ctl.btnClose.PerformClick()
                ' Closing the port shows Open again, the reverse of the check above.
                Assert.True(ctl.btnOpen.Visible)
                ctl.btnClearLog.PerformClick()
                Assert.Equal("", ctl.txtLog.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ModemControlSendsAndReceivesSms()
        Using modem As New StandIn("/dev/ttyUSB11", ModemExe)
            Dim ctl As New TestControlModem
            Using Gui.Host(ctl)
                ' With no speed picked, Open does nothing.
                ctl.btnGetSerialPorts.PerformClick()
                ctl.cmbBaudRate.SelectedIndex = -1
                ctl.btnOpen.PerformClick()
                Assert.False(ctl.btnClose.Visible)
                ' The real open follows the refused one on the same control, so a first failed
                ' attempt does not block a later open.
                Gui.OpenPort(ctl.cmbPorts, ctl.cmbBaudRate, ctl.btnGetSerialPorts, ctl.btnOpen, modem.Device)
                ctl.btnGetSerialPorts.PerformClick()
                Assert.False(ctl.btnOpen.Visible)
                ' btnSend acts on the selected tab: index 2 sends the SMS typed here, and index 3
                ' reads the messages the modem holds.
                ctl.TabControl1.SelectedIndex = 2
                ctl.txtSMSnumb.Text = "+393331234567"
                ctl.txtSMS.Text = "Reading at 12:00"
                ctl.btnSend.PerformClick()
                ' The modem writes what it kept to stderr, which StandIn collects into Output
                ' asynchronously, hence the pump before the check.
                Gui.Pump(800)
                Assert.Contains("kept for +393331234567: Reading at 12:00", modem.Output)
                ctl.TabControl1.SelectedIndex = 3
                ctl.btnSend.PerformClick()
                ' Each received message takes a line: index, quoted sender, quoted timestamp, " :
                ' ", then the text. The modem holds three messages.
                Assert.StartsWith("1 ""+393331112222"" ""24/01/15,10:30:00+04"" : Meter 12 reading 001234", ctl.txtRcvSMS.Text)
                Assert.Equal(3, ctl.txtRcvSMS.Lines.Count(Function(l) l.Length > 0))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The port comes back through com so that the test can close it. The modem is bound to the
    ''' port before the port opens.
    ''' </summary>
    Private Shared Function OpenModem(device As String, ByRef com As clsSeriale) As clsModem
        Dim modem As New clsModem
        com = New clsSeriale
        modem.Modem_setSerial(com)
        com.Serial_Open(device, 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, 1000, IO.Ports.Handshake.None)
        Return modem
    End Function

    <Fact>
    Public Sub ModemConfigRefusesAWrongPin()
        Using standIn As New StandIn("/dev/ttyUSB12", ModemExe, "4321")
            Dim com As clsSeriale = Nothing
            Dim modem = OpenModem(standIn.Device, com)
            ' The modem is started with PIN 4321, so 1234 gives 1 and 4321 gives 0. An empty AT
            ' afterwards must still get "OK".
            Assert.Equal(1, modem.Set_Modem_Config("+393359609600", "1234", "", 3000))
            Assert.Equal(0, modem.Set_Modem_Config("+393359609600", "4321", "", 3000))
            modem.Send_AT("")
            Assert.Equal("OK", modem.Get_Next_Reply())
            com.Serial_Close()
        End Using
    End Sub

    <Fact>
    Public Sub ModemDeletesHeldMessagesAndRefusesOthers()
        Using standIn As New StandIn("/dev/ttyUSB13", ModemExe)
            Dim com As clsSeriale = Nothing
            Dim modem = OpenModem(standIn.Device, com)
            ' Deleting message 2 succeeds once and then fails because it is gone; only messages 1
            ' and 3 remain to be received.
            Assert.Equal(0, modem.Cancella_SMS(2))
            Assert.Equal(1, modem.Cancella_SMS(2))
            Dim sms As New ArrayList
            Gui.Pump(300)
            Assert.Equal(0, modem.Ricevi_SMS(sms))
            Assert.Equal({"1", "3"}, sms.Cast(Of clsSMS).Select(Function(m) m.index))
            com.Serial_Close()
        End Using
    End Sub

    <Fact>
    Public Sub ModemCallsHangsUpAndSendsBinarySms()
        Using standIn As New StandIn("/dev/ttyUSB14", ModemExe)
            Dim com As clsSeriale = Nothing
            Dim modem = OpenModem(standIn.Device, com)
            ' Dialling and hanging up each return 0 on success.
            Assert.Equal(0, modem.Connetti("0212345678"))
            Assert.Equal(0, modem.Disconnetti())
            Gui.Pump(300)
            ' clsCTR's path: the first and last bytes of the array are not sent.
            Assert.Equal(0, modem.Invia_SMS("+393331234567", New Byte() {&H2, &H10, &HA5, &HFF, &H3}))
            ' The remaining bytes 10 A5 FF are sent as the hex text "10A5FF".
            Assert.Contains("kept for +393331234567: 10A5FF", standIn.Output)
            com.Serial_Close()
        End Using
    End Sub
End Class
