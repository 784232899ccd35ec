Imports System.Linq
Imports Controlli

Public Class CtrTests
    Private Const MeterExe = "stubs/CtrMeterStandIn/bin/Debug/net48/CtrMeterStandIn.exe"

    Private Shared Function OpenControl(device As String) As TestControlCTR
        Dim ctl As New TestControlCTR
        Gui.Host(ctl)
        ctl.txtTimeout.Text = "1500"
        Gui.OpenPort(ctl.cmbPorts, ctl.cmbBaudRate, ctl.btnGetSerialPorts, ctl.btnOpen, device)
        Return ctl
    End Function

    <Fact>
    Public Sub AuthenticatesWritesExecutesDownloadsAndEndsTheSession()
        Using meter As New StandIn("/dev/ttyUSB15", MeterExe)
            Dim ctl = OpenControl(meter.Device)
            ' Before authentication the meter refuses a write: NACK code 3.
            ctl.txtWriteRegData.Text = "9 16 1 2 3"
            Gui.Click(ctl.btnWriteReg)
            Assert.Equal("4E", ctl.txtwriteRegReply.Text)
            Assert.StartsWith("03 57", ctl.dataNack.Text)

            Gui.Click(ctl.btnAuthentication)
            Assert.Equal("1234567890123", ctl.txtPDR_auth.Text)
            Assert.Equal((Now.Year Mod 100).ToString, ctl.txtyear_auth.Text)
            Assert.Equal(Now.Month.ToString, ctl.txtmonth_auth.Text)
            Assert.Equal("15", ctl.txtOL_startgiorno_auth.Text)
            Assert.Equal("6", ctl.txtShift_auth.Text)
            Assert.Equal("21", ctl.txtID_SFTW_C_auth.Text)
            Assert.Equal("4", ctl.txtID_PTDEV_auth.Text)
            Assert.Equal(32, ctl.txtPuk_S_auth.Text.Length)

            ctl.writeAttVal.Checked = True
            ctl.numWriteRegNumOggetti.Value = 1
            Gui.Click(ctl.btnWriteReg)
            Assert.Equal("4B", ctl.txtwriteRegReply.Text)
            Assert.Equal("", ctl.dataNack.Text)
            Assert.Contains("Kept write 0910: 00-00-01-04-09-10-01-02-03", meter.Output)

            ctl.txtExecuteFunData.Text = "7 1"
            Gui.Click(ctl.btnExecuteFun)
            Assert.Equal("4B", ctl.txtExecutefunReply.Text)

            ctl.txtDownloadFWCIA.Text = "AB123"
            ctl.txtDownloadFWID.Text = "0042"
            ctl.txtDownloadFWNome.Text = "FW1"
            Gui.Click(ctl.btnDownloadFW)
            Assert.Equal("4B", ctl.txtDownloadFWReply.Text)
            Assert.Contains("Kept execute: 00-00-41-42-31-32-33-30-30-34-32-46-57-31", meter.Output)

            Gui.Click(ctl.btnEndSession)
            Assert.Equal("OK", ctl.txtEsito.Text)
            Gui.Click(ctl.btnExecuteFun)
            Assert.Equal("4E", ctl.txtExecutefunReply.Text)
            Assert.Equal("03", ctl.txtExecuteFunNackCode.Text)
            Gui.Pump(300)
            Assert.Contains("CTR Send [1]", ctl.txtLog.Text)
            Gui.Click(ctl.btnClose)
        End Using
    End Sub

    <Fact>
    Public Sub AWrongKeyIsRejectedAndBadSettingsAreNotSent()
        Using meter As New StandIn("/dev/ttyUSB16", MeterExe, "1122334455667788")
            Dim ctl = OpenControl(meter.Device)
            Gui.Click(ctl.btnAuthentication)
            Gui.Pump(300)
            Assert.Contains(clsCTR.CTR_error_Identification, ctl.txtLog.Text)
            Assert.Equal("", ctl.txtPDR_auth.Text)

            Gui.Click(ctl.btnClearLog)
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
