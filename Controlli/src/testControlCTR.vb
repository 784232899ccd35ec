Partial Public Class TestControlCTR
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Both the serial class and the clsCTR write to this one log, so everything they report
    ''' appears in txtLog once Timer1 starts draining it below.
    ''' </summary>
    Private Sub TestControlCTR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mCom = New clsSeriale
        mCTR = New clsCTR
        mLog = New clsLog(100)
        mModem = New clsModem
        mCom.setLog(mLog)
        mCTR.setLog(mLog)
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Each tick empties the log. getLog hands back one pending message per call, and an empty
    ''' string ends the loop, so every message queued since the last tick is appended in order.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim s As String
        Do
            s = mLog.getLog()
            If s = "" Then Exit Do
            txtLog.Text += s + vbCrLf
        Loop
    End Sub

    Private Sub btnClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearLog.Click
        txtLog.Text = ""
    End Sub

    Private Sub btnGetSerialPorts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSerialPorts.Click
        Dim ports() As String = mCom.Get_Serial()
        cmbPorts.Items.Clear()
        For i As Integer = 0 To ports.Length - 1
            cmbPorts.Items.Add(ports(i))
        Next
        ' Selecting the first port right away lets btnOpen go ahead, because it does nothing while
        ' no port is selected.
        If ports.Length > 0 Then
            cmbPorts.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens the port at the chosen speed with txtTimeout, and joins it to the clsCTR with the
    ''' meter address of txtAddr.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' Both a port and a speed must be chosen. Text in txtTimeout or txtAddr that is not a
        ' whole number makes CInt throw here, and nothing in this handler catches it.
        If cmbPorts.SelectedIndex < 0 OrElse cmbBaudRate.SelectedIndex < 0 Then Exit Sub
        mCom.Serial_Open(CStr(cmbPorts.Items(cmbPorts.SelectedIndex)), CInt(cmbBaudRate.Items(cmbBaudRate.SelectedIndex)), System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, CInt(txtTimeout.Text), System.IO.Ports.Handshake.None)
        ' The port is opened first and only then handed to the clsCTR. The same timeout value is
        ' used for the serial read and for the clsCTR.
        mCTR.CTR_setSerial(mCom)
        mCTR.Timeout = CInt(txtTimeout.Text)
        mCTR.mAddress.objValNum = CInt(txtAddr.Text)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        mCom.Serial_Close()
    End Sub

    ''' <summary>
    ''' Identification then authentication with the profile key (16 hex digits), operator, profile
    ''' and password typed in; the objects the replies set fill the Authentication tab. A refused
    ''' setting or reply is written to the log.
    ''' </summary>
    Private Sub btnAuthentication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuthentication.Click
        Try
            Dim key As String = profkey.Text.Trim
            ' Uri.IsHexDigit accepts upper and lower case, so the key must be exactly 16
            ' characters of 0-9, A-F or a-f after trimming.
            If key.Length <> 16 OrElse Not key.All(AddressOf Uri.IsHexDigit) Then
                ' Only ApplicationException is caught below, so this error, like a setting the
                ' clsCTR refuses, is logged and the exchange never starts.
                Throw New ApplicationException(clsCTR.CTR_error_profileKey_not_allowed)
            End If
            Dim keyBytes(7) As Byte
            ' Byte i comes from characters 2i and 2i+1. For example "A1B2C3D4E5F60718" gives A1,
            ' B2, C3, D4, E5, F6, 07, 18.
            For i As Integer = 0 To 7
                keyBytes(i) = Convert.ToByte(key.Substring(i * 2, 2), 16)
            Next
            mCTR.ProfileKey = keyBytes
            mCTR.OperatorID = CInt(operatornum.Value)
            mCTR.Profile = CInt(profilenum.Value)
            mCTR.Password = password.Text
        Catch ex As ApplicationException
            mLog.addEvent(ex.Message)
            Exit Sub
        End Try

        Dim reply() As Byte = Nothing
        ' Authentication is attempted only after identification succeeds, and the same reply
        ' variable is passed to both calls.
        If Not mCTR.identification(reply) Then
            mLog.addEvent(clsCTR.CTR_error_Identification)
            Exit Sub
        End If
        If Not mCTR.authentication(reply) Then
            mLog.addEvent(clsCTR.CTR_error_Authentication)
            Exit Sub
        End If

        ' These fields are read only after both exchanges succeed, so they show the objects the
        ' meter's replies have just set.
        txtPDR_auth.Text = mCTR.mPDR.objVal.ToString
        txtNCG_auth.Text = mCTR.mNCG.objVal.ToString
        txtEmsize_auth.Text = mCTR.mEmsize.objValRecord.ToString
        txtEmsizeTIPO_auth.Text = mCTR.mEmsize.objValType.ToString
        ' The key bytes are shown as one continuous hex string with the dashes removed.
        txtPuk_S_auth.Text = BitConverter.ToString(mCTR.mPuk_s.objValBytes).Replace("-", "")
        txtyear_auth.Text = mCTR.mData_OraL.objValYear.ToString
        txtmonth_auth.Text = mCTR.mData_OraL.objValMonth.ToString
        txtday_auth.Text = mCTR.mData_OraL.objValDay.ToString
        txtweekday_auth.Text = mCTR.mData_OraL.objValWeekDay.ToString
        txthour_auth.Text = mCTR.mData_OraL.objValHour.ToString
        txtmin_auth.Text = mCTR.mData_OraL.objValMinute.ToString
        txtsec_auth.Text = mCTR.mData_OraL.objValSecond.ToString
        txtGMT_auth.Text = mCTR.mData_OraL.objValGMT.ToString
        txtperiod_auth.Text = mCTR.mData_OraL.objValPeriod.ToString
        txtOL_abilita_auth.Text = mCTR.mOL.objValAbil.ToString
        txtOL_startmese_auth.Text = mCTR.mOL.objValStartMonth.ToString
        txtOL_startgiorno_auth.Text = mCTR.mOL.objValStartDay.ToString
        txtOL_stopmese_auth.Text = mCTR.mOL.objValStopMonth.ToString
        txtOL_stopgiorno_auth.Text = mCTR.mOL.objValStopDay.ToString
        txtShift_auth.Text = mCTR.mShift.objVal.ToString
        txtDiagn_auth.Text = mCTR.mDiagn.objVal.ToString("X8")
        txtOFG_auth.Text = mCTR.mOFG.objVal.ToString
        txtNEM_auth.Text = mCTR.mNEM.objVal.ToString
        txtSD_auth.Text = mCTR.mSD.objVal.ToString
        txtID_PTC_auth.Text = mCTR.mID_PT.objValPT_c.ToString
        txtID_PTPRE_auth.Text = mCTR.mID_PT.objValPT_pre.ToString
        txtID_PTF_auth.Text = mCTR.mID_PT.objValPT_f.ToString
        ' Bytes 6, 7 and 8 of the ID_PT value are the year offset from 2000, the month and the
        ' day. The year is printed with four digits and the month and day with two, padded with
        ' zeros.
        txtID_PTDEV_auth.Text = String.Format("{0:0000}/{1:00}/{2:00}", 2000 + mCTR.mID_PT.objValBytes(6), mCTR.mID_PT.objValBytes(7), mCTR.mID_PT.objValBytes(8))
        txtID_SFTW_C_auth.Text = mCTR.mID_SFTW.objValSoftC.ToString
        txtID_SFTW_F_auth.Text = mCTR.mID_SFTW.objValSoftF.ToString
        txtID_SFTW_dev_auth.Text = String.Format("{0:0000}/{1:00}/{2:00}", 2000 + mCTR.mID_SFTW.objValYear, mCTR.mID_SFTW.objValMonth, mCTR.mID_SFTW.objValDay)
    End Sub

    ''' <summary>
    ''' The decimal bytes of a text such as "1 2 255".
    ''' </summary>
    Private Function DecimalBytes(ByVal text As String) As Byte()
        ' Runs of spaces count as one separator, so "1  2" gives two bytes and blank text gives an
        ' empty array. A token that is not 0-255 makes Byte.Parse throw, and the callers do not
        ' catch it.
        Return text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(b) Byte.Parse(b)).ToArray()
    End Function

    ''' <summary>
    ''' Shows the reply's function code (4B for ACK) and, for any other reply, the data it carries;
    ''' an empty reply (timeout or invalid packet) shows nothing.
    ''' </summary>
    Private Sub ShowReply(ByVal reply() As Byte, ByVal txtReply As TextBox, ByVal txtNack As TextBox, ByVal nackLength As Integer)
        ' Both boxes are cleared first so that an empty reply leaves no result from an earlier
        ' command.
        txtReply.Text = ""
        txtNack.Text = ""
        If reply.Length = 0 Then Exit Sub
        ' Byte 5 of the reply is the function code. The NACK data starts at byte 11, so a
        ' non-empty reply must hold at least 11 + nackLength bytes.
        txtReply.Text = reply(5).ToString("X2")
        If reply(5) <> &H4B Then
            txtNack.Text = BitConverter.ToString(reply, 11, nackLength).Replace("-", " ")
        End If
    End Sub

    ''' <summary>
    ''' Attribute bits in the check boxes' tab order: qualifier 1, access 2, value 4, default 8.
    ''' </summary>
    Private Sub btnWriteReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteReg.Click
        ' Each checked box adds its bit. For example, qualifier and value checked give 1 Or 4 = 5.
        Dim attType As Byte = If(writeAttQlf.Checked, 1, 0) Or If(writeAttAccess.Checked, 2, 0) Or If(writeAttVal.Checked, 4, 0) Or If(writeAttDefault.Checked, 8, 0)
        Dim data() As Byte = DecimalBytes(txtWriteRegData.Text)
        Dim reply() As Byte = mCTR.send_write_register(data, CByte(numWriteRegWdb.Value), CByte(numWriteRegPses.Value), CByte(numWriteRegNumOggetti.Value), attType)
        ' A write-register NACK is shown as its first 8 data bytes.
        ShowReply(reply, txtwriteRegReply, dataNack, 8)
    End Sub

    Private Sub btnExecuteFun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecuteFun.Click
        Dim data() As Byte = DecimalBytes(txtExecuteFunData.Text)
        Dim reply() As Byte = mCTR.send_execute_function(data, CByte(numExecuteFunWdb.Value), CByte(numExecuteFunPses.Value))
        ' For an execute function only the single NACK code byte is shown.
        ShowReply(reply, txtExecutefunReply, txtExecuteFunNackCode, 1)
    End Sub

    ''' <summary>
    ''' The firmware download as an execute function: CIA (5 characters), firmware ID (4), software
    ''' name (10, padded with spaces), then year, month and day of entry into force.
    ''' </summary>
    Private Sub btnDownloadFW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadFW.Click
        Dim ascii As New System.Text.ASCIIEncoding
        Dim data As New List(Of Byte)
        ' PadRight fills short text with spaces but does not cut long text, so an overlong field
        ' moves every later field. For example, a CIA of "AB" becomes "AB   ", and the normal
        ' block is 5 + 4 + 10 + 3 = 22 bytes.
        data.AddRange(ascii.GetBytes(txtDownloadFWCIA.Text.PadRight(5)))
        data.AddRange(ascii.GetBytes(txtDownloadFWID.Text.PadRight(4)))
        data.AddRange(ascii.GetBytes(txtDownloadFWNome.Text.PadRight(10)))
        data.Add(CByte(numDownloadFWAnno.Value))
        data.Add(CByte(numDownloadFWMese.Value))
        data.Add(CByte(numDownloadFWGiorno.Value))
        ' The third argument is fixed at 0 here, while btnExecuteFun takes it from
        ' numExecuteFunPses.
        Dim reply() As Byte = mCTR.send_execute_function(data.ToArray, CByte(numDownloadFWWDB.Value), 0)
        ShowReply(reply, txtDownloadFWReply, txtDownloadFWNACK, 8)
    End Sub

    Private Sub btnEndSession_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEndSession.Click
        ' end_session reports success as a Boolean, which is shown as OK or ERROR.
        txtEsito.Text = If(mCTR.end_session(), "OK", "ERROR")
    End Sub
End Class
