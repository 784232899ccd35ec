Imports System.Linq
Imports Controlli

Public Class CtrTests
    ''' <summary>
    ''' Resolved against StandIn.Root and run under mono through standin.sh on its own pty pair.
    ''' </summary>
    Private Const MeterExe = "stubs/CtrMeterStandIn/bin/Debug/net48/CtrMeterStandIn.exe"

    ''' <summary>
    ''' Hosts the control in a shown form, sets a 1500 timeout, then lists the ports and opens the
    ''' device at 9600 baud through the GUI, as a user would.
    ''' </summary>
    Private Shared Function OpenControl(device As String) As TestControlCTR
        Dim ctl As New TestControlCTR
        Gui.Host(ctl)
        ctl.txtTimeout.Text = "1500"
        Gui.OpenPort(ctl.cmbPorts, ctl.cmbBaudRate, ctl.btnGetSerialPorts, ctl.btnOpen, device)
        Return ctl
    End Function

    <Fact>
    Public Sub AuthenticatesWritesExecutesDownloadsAndEndsTheSession()
        ' Each test links its own /dev/ttyUSBn name so two meter processes never share a device;
        ' leaving the Using kills the process.
        Using meter As New StandIn("/dev/ttyUSB15", MeterExe)
            Dim ctl = OpenControl(meter.Device)
            ' Before authentication the meter refuses a write: NACK code 3.
            ctl.txtWriteRegData.Text = "9 16 1 2 3"
            Gui.Click(ctl.btnWriteReg)
            ' 4E is the NACK function byte of the reply.
            Assert.Equal("4E", ctl.txtwriteRegReply.Text)
            ' The NACK data holds the code first and then the refused request's function: 57 is
            ' write register.
            Assert.StartsWith("03 57", ctl.dataNack.Text)

            ' The button runs identification and then authentication; only after both does the
            ' meter accept writes. The PDR bytes 01 23 45 67 89 01 23 appear as the digits
            ' 1234567890123, and the year is two-digit, hence Mod 100.
            Gui.Click(ctl.btnAuthentication)
            Assert.Equal("1234567890123", ctl.txtPDR_auth.Text)
            Assert.Equal((Now.Year Mod 100).ToString, ctl.txtyear_auth.Text)
            Assert.Equal(Now.Month.ToString, ctl.txtmonth_auth.Text)
            Assert.Equal("15", ctl.txtOL_startgiorno_auth.Text)
            Assert.Equal("6", ctl.txtShift_auth.Text)
            Assert.Equal("21", ctl.txtID_SFTW_C_auth.Text)
            Assert.Equal("2024/05/17", ctl.txtID_PTDEV_auth.Text)
            Assert.Equal("2024/06/30", ctl.txtID_SFTW_dev_auth.Text)
            Assert.Equal("000102A0", ctl.txtDiagn_auth.Text)
            ' PUK_S is 16 random bytes that the meter draws at start, shown as 32 hex digits, so
            ' only its length can be checked.
            Assert.Equal(32, ctl.txtPuk_S_auth.Text.Length)

            ' The same data "9 16 1 2 3" is now sent with the attribute and one object. The meter
            ' keeps the value 01 02 03 under object ID 0910, from 9 and 16.
            ctl.writeAttVal.Checked = True
            ctl.numWriteRegNumOggetti.Value = 1
            Gui.Click(ctl.btnWriteReg)
            Assert.Equal("4B", ctl.txtwriteRegReply.Text)
            Assert.Equal("", ctl.dataNack.Text)
            ' The meter logs 40 request bytes from offset 17; the object ID sits at request bytes
            ' 21-22.
            Assert.Contains("Kept write 0910: 00-00-01-04-09-10-01-02-03", meter.Output)

            ctl.txtExecuteFunData.Text = "7 1"
            Gui.Click(ctl.btnExecuteFun)
            Assert.Equal("4B", ctl.txtExecutefunReply.Text)

            ' The firmware download travels as an execute request. "AB123" becomes 41-42-31-32-33,
            ' "0042" becomes 30-30-34-32, and "FW1" becomes 46-57-31 padded with spaces. The
            ' values 24, 6 and 30 become 18-06-1E.
            ctl.txtDownloadFWCIA.Text = "AB123"
            ctl.txtDownloadFWID.Text = "0042"
            ctl.txtDownloadFWNome.Text = "FW1"
            ctl.numDownloadFWAnno.Value = 24 : ctl.numDownloadFWMese.Value = 6 : ctl.numDownloadFWGiorno.Value = 30
            Gui.Click(ctl.btnDownloadFW)
            Assert.Equal("4B", ctl.txtDownloadFWReply.Text)
            Assert.Contains("Kept execute: 00-00-41-42-31-32-33-30-30-34-32-46-57-31-20-20-20-20-20-20-20-18-06-1E-00", meter.Output)

            ' End session clears the meter's session flag, so the next execute is refused with
            ' NACK code 03 (no session).
            Gui.Click(ctl.btnEndSession)
            Assert.Equal("OK", ctl.txtEsito.Text)
            Gui.Click(ctl.btnExecuteFun)
            Assert.Equal("4E", ctl.txtExecutefunReply.Text)
            Assert.Equal("03", ctl.txtExecuteFunNackCode.Text)
            ' The log box is read only after pumping the message loop, so that pending log updates
            ' reach txtLog.
            Gui.Pump(300)
            Assert.Contains("CTR Send [1]", ctl.txtLog.Text)
            Gui.Click(ctl.btnClose)
        End Using
    End Sub

    <Fact>
    Public Sub QueriesAnswerTheWrittenObjectTheEarlierRequestsAndTheObjectsTrace()
        Using meter As New StandIn("/dev/ttyUSB17", MeterExe)
            Dim com As New clsSeriale
            com.Serial_Open(meter.Device, 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, 1500, IO.Ports.Handshake.None)
            ' The profile key 0..7 and password "000001" match the meter's defaults. With anything
            ' else, handshaking or the later writes fail.
            Dim ctr As New clsCTR With {.Timeout = 1500, .nRetry = 1, .ProfileKey = {0, 1, 2, 3, 4, 5, 6, 7}, .Password = "000001"}
            ctr.CTR_setSerial(com)
            ' Address number 1 matches the meter's default. The meter silently ignores packets for
            ' any other address, so a mismatch would only time out.
            ctr.mAddress.objValNum = 1
            ' The meter refuses writes and queries with NACK 3 until authenticated. Byte 5 of each
            ' reply is its function: 4B is ACK.
            Assert.True(ctr.handshaking())
            Assert.Equal(&H4B, ctr.send_write_register({9, 16, 1, 2, 3}, 0, 0, 1, 4)(5))
            Assert.Equal(&H4B, ctr.send_write_register({9, 16, 4, 5, 6}, 0, 0, 1, 4)(5))

            ' Structure 50 reply: function 41 at byte 5 and structure 50 at byte 7. The data from
            ' byte 11 holds count 1, attribute 4, ID 0910 and the newest value, 04 05 06.
            Dim reply = ctr.send_query_register(1, 4, {9, 16})
            Assert.Equal("41-00-50", BitConverter.ToString(reply, 5, 3))
            Assert.Equal("01-04-09-10-04-05-06-00", BitConverter.ToString(reply, 11, 8))
            ' Object 0A01 was never written, so the query is refused: NACK 4E, code 05, refused
            ' function 51.
            reply = ctr.send_query_register(1, 4, {10, 1})
            Assert.Equal("4E 05-51", reply(5).ToString("X2") + " " + BitConverter.ToString(reply, 11, 2))

            ' From index 1: authentication, both writes and the answered query; not the refused one.
            reply = ctr.send_query_array_eventi(1)
            ' The data echoes start index 0001 and then gives the count, 4. Each event is 7 bytes
            ' (clock yy mm dd hh mm ss, then the function) from byte 14. The functions therefore
            ' sit at 20, 27, 34 and 41: authentication 48, two writes 57, and query 51.
            Assert.Equal("00-01-04", BitConverter.ToString(reply, 11, 3))
            Assert.Equal("48 57 57 51", String.Join(" ", Enumerable.Range(0, 4).Select(Function(i) reply(20 + 7 * i).ToString("X2"))))
            Assert.Equal(CByte(Now.Year Mod 100), reply(14))

            ' The reply echoes ID 09 10, period 1 and the date 18 06 1E, then the count. The last
            ' argument asks for one value, so only the newest, 04 05 06, follows.
            reply = ctr.send_query_trace({9, 16}, 1, {24, 6, 30}, 0, 1)
            Assert.Equal("09-10-01-18-06-1E-01-04-05-06-00", BitConverter.ToString(reply, 11, 11))
            ' trace_c returns as many values as fit: min(2 kept, 121 \ 3 bytes) = 2. The count
            ' sits at byte 17, followed by the values newest first: 040506, then 010203.
            reply = ctr.send_query_trace_c({9, 16}, 1, {24, 6, 30})
            Assert.Equal("41-00-53", BitConverter.ToString(reply, 5, 3))
            Assert.Equal("02-04-05-06-01-02-03-00", BitConverter.ToString(reply, 17, 8))
            com.Serial_Close()
        End Using
    End Sub

    <Fact>
    Public Sub AWrongKeyIsRejectedAndBadSettingsAreNotSent()
        ' The meter runs with a different profile key, so the MAC it sends for its PUK_S does not
        ' match the client's and identification fails.
        Using meter As New StandIn("/dev/ttyUSB16", MeterExe, "1122334455667788")
            Dim ctl = OpenControl(meter.Device)
            Gui.Click(ctl.btnAuthentication)
            Gui.Pump(300)
            Assert.Contains(clsCTR.CTR_error_Identification, ctl.txtLog.Text)
            Assert.Equal("", ctl.txtPDR_auth.Text)

            ' The log is cleared so that the DoesNotContain check sees only the two refused
            ' clicks.
            Gui.Click(ctl.btnClearLog)
            ' 14 hex digits are one byte short of the 16-digit key, and "1234567" is one character
            ' too long for the password. Each click is refused before any packet is sent.
            ctl.profkey.Text = "11223344556677"
            Gui.Click(ctl.btnAuthentication)
            ctl.profkey.Text = "1122334455667788"
            ctl.password.Text = "1234567"
            Gui.Click(ctl.btnAuthentication)
            Gui.Pump(300)
            Assert.Contains(clsCTR.CTR_error_profileKey_not_allowed, ctl.txtLog.Text)
            Assert.Contains(clsCTR.CTR_error_password_not_allowed, ctl.txtLog.Text)
            Assert.DoesNotContain("CTR Send", ctl.txtLog.Text)

            ctl.password.Text = "000001"
            Gui.Click(ctl.btnAuthentication)
            Assert.Equal("1234567890123", ctl.txtPDR_auth.Text)
        End Using
    End Sub
End Class
