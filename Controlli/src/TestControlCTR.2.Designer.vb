Partial Class TestControlCTR
    Inherits System.Windows.Forms.UserControl

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTimeout = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtAddr = New System.Windows.Forms.TextBox
        Me.btnClearLog = New System.Windows.Forms.Button
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnOpen = New System.Windows.Forms.Button
        Me.btnGetSerialPorts = New System.Windows.Forms.Button
        Me.cmbPorts = New System.Windows.Forms.ComboBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.profkey = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.operatornum = New System.Windows.Forms.NumericUpDown
        Me.profilenum = New System.Windows.Forms.NumericUpDown
        Me.Label27 = New System.Windows.Forms.Label
        Me.password = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txtDownloadFWNome = New System.Windows.Forms.TextBox
        Me.Label91 = New System.Windows.Forms.Label
        Me.btnDownloadFW = New System.Windows.Forms.Button
        Me.Label84 = New System.Windows.Forms.Label
        Me.txtDownloadFWNACK = New System.Windows.Forms.TextBox
        Me.txtDownloadFWReply = New System.Windows.Forms.TextBox
        Me.txtDownloadFWID = New System.Windows.Forms.TextBox
        Me.txtDownloadFWCIA = New System.Windows.Forms.TextBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.numDownloadFWGiorno = New System.Windows.Forms.NumericUpDown
        Me.Label81 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.numDownloadFWAnno = New System.Windows.Forms.NumericUpDown
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.numDownloadFWMese = New System.Windows.Forms.NumericUpDown
        Me.numDownloadFWWDB = New System.Windows.Forms.NumericUpDown
        Me.Label75 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label74 = New System.Windows.Forms.Label
        Me.txtExecuteFunNackCode = New System.Windows.Forms.TextBox
        Me.txtExecutefunReply = New System.Windows.Forms.TextBox
        Me.txtExecuteFunData = New System.Windows.Forms.TextBox
        Me.Label76 = New System.Windows.Forms.Label
        Me.btnExecuteFun = New System.Windows.Forms.Button
        Me.Label77 = New System.Windows.Forms.Label
        Me.numExecuteFunPses = New System.Windows.Forms.NumericUpDown
        Me.Label72 = New System.Windows.Forms.Label
        Me.numExecuteFunWdb = New System.Windows.Forms.NumericUpDown
        Me.Label73 = New System.Windows.Forms.Label
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label71 = New System.Windows.Forms.Label
        Me.dataNack = New System.Windows.Forms.TextBox
        Me.txtwriteRegReply = New System.Windows.Forms.TextBox
        Me.txtWriteRegData = New System.Windows.Forms.TextBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.writeAttDefault = New System.Windows.Forms.CheckBox
        Me.writeAttQlf = New System.Windows.Forms.CheckBox
        Me.writeAttVal = New System.Windows.Forms.CheckBox
        Me.writeAttAccess = New System.Windows.Forms.CheckBox
        Me.numWriteRegNumOggetti = New System.Windows.Forms.NumericUpDown
        Me.Label67 = New System.Windows.Forms.Label
        Me.numWriteRegPses = New System.Windows.Forms.NumericUpDown
        Me.Label66 = New System.Windows.Forms.Label
        Me.numWriteRegWdb = New System.Windows.Forms.NumericUpDown
        Me.Label65 = New System.Windows.Forms.Label
        Me.btnWriteReg = New System.Windows.Forms.Button
        Me.Label64 = New System.Windows.Forms.Label
        Me.EndSession = New System.Windows.Forms.TabPage
        Me.txtEsito = New System.Windows.Forms.TextBox
        Me.btnEndSession = New System.Windows.Forms.Button
        Me.Authentication = New System.Windows.Forms.TabPage
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.txtID_SFTW_dev_auth = New System.Windows.Forms.TextBox
        Me.txtID_SFTW_F_auth = New System.Windows.Forms.TextBox
        Me.txtID_SFTW_C_auth = New System.Windows.Forms.TextBox
        Me.txtNEM_auth = New System.Windows.Forms.TextBox
        Me.txtShift_auth = New System.Windows.Forms.TextBox
        Me.txtID_PTDEV_auth = New System.Windows.Forms.TextBox
        Me.txtID_PTF_auth = New System.Windows.Forms.TextBox
        Me.txtID_PTPRE_auth = New System.Windows.Forms.TextBox
        Me.txtID_PTC_auth = New System.Windows.Forms.TextBox
        Me.txtDiagn_auth = New System.Windows.Forms.TextBox
        Me.txtSD_auth = New System.Windows.Forms.TextBox
        Me.txtOFG_auth = New System.Windows.Forms.TextBox
        Me.txtOL_abilita_auth = New System.Windows.Forms.TextBox
        Me.txtOL_stopgiorno_auth = New System.Windows.Forms.TextBox
        Me.txtOL_stopmese_auth = New System.Windows.Forms.TextBox
        Me.txtOL_startgiorno_auth = New System.Windows.Forms.TextBox
        Me.txtOL_startmese_auth = New System.Windows.Forms.TextBox
        Me.txtperiod_auth = New System.Windows.Forms.TextBox
        Me.txtGMT_auth = New System.Windows.Forms.TextBox
        Me.txtmin_auth = New System.Windows.Forms.TextBox
        Me.txtsec_auth = New System.Windows.Forms.TextBox
        Me.txthour_auth = New System.Windows.Forms.TextBox
        Me.txtweekday_auth = New System.Windows.Forms.TextBox
        Me.txtday_auth = New System.Windows.Forms.TextBox
        Me.txtmonth_auth = New System.Windows.Forms.TextBox
        Me.txtEmsize_auth = New System.Windows.Forms.TextBox
        Me.txtyear_auth = New System.Windows.Forms.TextBox
        Me.txtEmsizeTIPO_auth = New System.Windows.Forms.TextBox
        Me.txtNCG_auth = New System.Windows.Forms.TextBox
        Me.txtPDR_auth = New System.Windows.Forms.TextBox
        Me.txtPuk_S_auth = New System.Windows.Forms.TextBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.btnAuthentication = New System.Windows.Forms.Button
        Me.Identification = New System.Windows.Forms.TabPage
        Me.txtEmsizeTIPO = New System.Windows.Forms.TextBox
        Me.txtAN_CONT = New System.Windows.Forms.TextBox
        Me.txtMAC = New System.Windows.Forms.TextBox
        Me.txtPuk_S = New System.Windows.Forms.TextBox
        Me.txtSYNCT = New System.Windows.Forms.TextBox
        Me.txtCAP = New System.Windows.Forms.TextBox
        Me.txtVS_PRO = New System.Windows.Forms.TextBox
        Me.txtCCA = New System.Windows.Forms.TextBox
        Me.txtVF = New System.Windows.Forms.TextBox
        Me.txtCCODE = New System.Windows.Forms.TextBox
        Me.txtEmsize = New System.Windows.Forms.TextBox
        Me.txtNCG = New System.Windows.Forms.TextBox
        Me.txtCIA = New System.Windows.Forms.TextBox
        Me.txtPDR = New System.Windows.Forms.TextBox
        Me.puk_c = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnIdentification = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.txtQueryRegNack = New System.Windows.Forms.TextBox
        Me.txtQueryRegReply = New System.Windows.Forms.TextBox
        Me.txtQueryRegIds = New System.Windows.Forms.TextBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.numQueryRegObjnum = New System.Windows.Forms.NumericUpDown
        Me.Label86 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.checkQueryRegDefault = New System.Windows.Forms.CheckBox
        Me.checkQueryRegQlf = New System.Windows.Forms.CheckBox
        Me.checkQueryRegValue = New System.Windows.Forms.CheckBox
        Me.checkQueryRegAccess = New System.Windows.Forms.CheckBox
        Me.btnQueryReg = New System.Windows.Forms.Button
        Me.btnCall = New System.Windows.Forms.Button
        Me.btnHangUp = New System.Windows.Forms.Button
        Me.checkSMS = New System.Windows.Forms.CheckBox
        Me.txtPhoneNum = New System.Windows.Forms.TextBox
        Me.Label92 = New System.Windows.Forms.Label
        CType(Me.operatornum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.profilenum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numDownloadFWGiorno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDownloadFWAnno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDownloadFWMese, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDownloadFWWDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.numExecuteFunPses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numExecuteFunWdb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.numWriteRegNumOggetti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numWriteRegPses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numWriteRegWdb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EndSession.SuspendLayout()
        Me.Authentication.SuspendLayout()
        Me.Identification.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.numQueryRegObjnum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(108, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "BaudRate"
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "14400", "19200", "28800", "38400", "57600", "115200"})
        Me.cmbBaudRate.Location = New System.Drawing.Point(111, 76)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(121, 21)
        Me.cmbBaudRate.TabIndex = 38
        Me.cmbBaudRate.Text = "9600"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 261)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Timeout (ms)"
        '
        'txtTimeout
        '
        Me.txtTimeout.Location = New System.Drawing.Point(22, 278)
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.Size = New System.Drawing.Size(70, 20)
        Me.txtTimeout.TabIndex = 36
        Me.txtTimeout.Text = "200"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 175)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "CTR Addr."
        '
        'txtAddr
        '
        Me.txtAddr.Location = New System.Drawing.Point(22, 192)
        Me.txtAddr.Name = "txtAddr"
        Me.txtAddr.Size = New System.Drawing.Size(70, 20)
        Me.txtAddr.TabIndex = 32
        Me.txtAddr.Text = "1"
        '
        'btnClearLog
        '
        Me.btnClearLog.Location = New System.Drawing.Point(22, 446)
        Me.btnClearLog.Name = "btnClearLog"
        Me.btnClearLog.Size = New System.Drawing.Size(75, 23)
        Me.btnClearLog.TabIndex = 31
        Me.btnClearLog.Text = "Clear Log"
        Me.btnClearLog.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(22, 476)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(865, 85)
        Me.txtLog.TabIndex = 29
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(22, 111)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 28
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(22, 74)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(75, 23)
        Me.btnOpen.TabIndex = 26
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnGetSerialPorts
        '
        Me.btnGetSerialPorts.Location = New System.Drawing.Point(22, 24)
        Me.btnGetSerialPorts.Name = "btnGetSerialPorts"
        Me.btnGetSerialPorts.Size = New System.Drawing.Size(113, 23)
        Me.btnGetSerialPorts.TabIndex = 25
        Me.btnGetSerialPorts.Text = "Get Serial Ports"
        Me.btnGetSerialPorts.UseVisualStyleBackColor = True
        '
        'cmbPorts
        '
        Me.cmbPorts.FormattingEnabled = True
        Me.cmbPorts.Location = New System.Drawing.Point(141, 25)
        Me.cmbPorts.Name = "cmbPorts"
        Me.cmbPorts.Size = New System.Drawing.Size(190, 21)
        Me.cmbPorts.TabIndex = 24
        '
        'profkey
        '
        Me.profkey.Location = New System.Drawing.Point(652, 25)
        Me.profkey.MaxLength = 16
        Me.profkey.Name = "profkey"
        Me.profkey.Size = New System.Drawing.Size(235, 20)
        Me.profkey.TabIndex = 57
        Me.profkey.Text = "0001020304050607"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(573, 28)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(57, 13)
        Me.Label24.TabIndex = 56
        Me.Label24.Text = "ProfileKEY"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(415, 60)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(59, 13)
        Me.Label25.TabIndex = 55
        Me.Label25.Text = "OperatorID"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(438, 28)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(36, 13)
        Me.Label26.TabIndex = 54
        Me.Label26.Text = "Profile"
        '
        'operatornum
        '
        Me.operatornum.Location = New System.Drawing.Point(511, 58)
        Me.operatornum.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.operatornum.Name = "operatornum"
        Me.operatornum.Size = New System.Drawing.Size(48, 20)
        Me.operatornum.TabIndex = 53
        '
        'profilenum
        '
        Me.profilenum.Location = New System.Drawing.Point(511, 26)
        Me.profilenum.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.profilenum.Name = "profilenum"
        Me.profilenum.Size = New System.Drawing.Size(48, 20)
        Me.profilenum.TabIndex = 52
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(421, 94)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(53, 13)
        Me.Label27.TabIndex = 51
        Me.Label27.Text = "Password"
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(511, 91)
        Me.password.MaxLength = 6
        Me.password.Name = "password"
        Me.password.Size = New System.Drawing.Size(97, 20)
        Me.password.TabIndex = 50
        Me.password.Text = "000001"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(267, 127)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(235, 23)
        Me.Button1.TabIndex = 46
        Me.Button1.Text = "SEND END SESSION"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(337, 202)
        Me.TextBox1.MaxLength = 6
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(97, 20)
        Me.TextBox1.TabIndex = 51
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtDownloadFWNome)
        Me.TabPage3.Controls.Add(Me.Label91)
        Me.TabPage3.Controls.Add(Me.btnDownloadFW)
        Me.TabPage3.Controls.Add(Me.Label84)
        Me.TabPage3.Controls.Add(Me.txtDownloadFWNACK)
        Me.TabPage3.Controls.Add(Me.txtDownloadFWReply)
        Me.TabPage3.Controls.Add(Me.txtDownloadFWID)
        Me.TabPage3.Controls.Add(Me.txtDownloadFWCIA)
        Me.TabPage3.Controls.Add(Me.Label85)
        Me.TabPage3.Controls.Add(Me.Label83)
        Me.TabPage3.Controls.Add(Me.Label82)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Controls.Add(Me.numDownloadFWWDB)
        Me.TabPage3.Controls.Add(Me.Label75)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(772, 331)
        Me.TabPage3.TabIndex = 5
        Me.TabPage3.Text = "Download Firmware"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtDownloadFWNome
        '
        Me.txtDownloadFWNome.Location = New System.Drawing.Point(607, 99)
        Me.txtDownloadFWNome.MaxLength = 10
        Me.txtDownloadFWNome.Name = "txtDownloadFWNome"
        Me.txtDownloadFWNome.Size = New System.Drawing.Size(145, 20)
        Me.txtDownloadFWNome.TabIndex = 84
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(477, 102)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(103, 13)
        Me.Label91.TabIndex = 83
        Me.Label91.Text = "NOME SOFTWARE"
        '
        'btnDownloadFW
        '
        Me.btnDownloadFW.Location = New System.Drawing.Point(505, 136)
        Me.btnDownloadFW.Name = "btnDownloadFW"
        Me.btnDownloadFW.Size = New System.Drawing.Size(96, 23)
        Me.btnDownloadFW.TabIndex = 82
        Me.btnDownloadFW.Text = "DOWNLOAD"
        Me.btnDownloadFW.UseVisualStyleBackColor = True
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(250, 276)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(64, 13)
        Me.Label84.TabIndex = 81
        Me.Label84.Text = "DATI NACK"
        Me.Label84.Visible = False
        '
        'txtDownloadFWNACK
        '
        Me.txtDownloadFWNACK.Location = New System.Drawing.Point(328, 273)
        Me.txtDownloadFWNACK.MaxLength = 32
        Me.txtDownloadFWNACK.Name = "txtDownloadFWNACK"
        Me.txtDownloadFWNACK.ReadOnly = True
        Me.txtDownloadFWNACK.Size = New System.Drawing.Size(191, 20)
        Me.txtDownloadFWNACK.TabIndex = 80
        Me.txtDownloadFWNACK.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDownloadFWNACK.Visible = False
        '
        'txtDownloadFWReply
        '
        Me.txtDownloadFWReply.Location = New System.Drawing.Point(328, 235)
        Me.txtDownloadFWReply.MaxLength = 32
        Me.txtDownloadFWReply.Name = "txtDownloadFWReply"
        Me.txtDownloadFWReply.ReadOnly = True
        Me.txtDownloadFWReply.Size = New System.Drawing.Size(191, 20)
        Me.txtDownloadFWReply.TabIndex = 78
        Me.txtDownloadFWReply.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDownloadFWID
        '
        Me.txtDownloadFWID.Location = New System.Drawing.Point(607, 63)
        Me.txtDownloadFWID.MaxLength = 4
        Me.txtDownloadFWID.Name = "txtDownloadFWID"
        Me.txtDownloadFWID.Size = New System.Drawing.Size(97, 20)
        Me.txtDownloadFWID.TabIndex = 76
        '
        'txtDownloadFWCIA
        '
        Me.txtDownloadFWCIA.Location = New System.Drawing.Point(607, 32)
        Me.txtDownloadFWCIA.MaxLength = 5
        Me.txtDownloadFWCIA.Name = "txtDownloadFWCIA"
        Me.txtDownloadFWCIA.Size = New System.Drawing.Size(97, 20)
        Me.txtDownloadFWCIA.TabIndex = 74
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(255, 238)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(61, 13)
        Me.Label85.TabIndex = 79
        Me.Label85.Text = "RISPOSTA"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(427, 66)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(153, 13)
        Me.Label83.TabIndex = 75
        Me.Label83.Text = "IDENTIFICATIVO FIRMWARE"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(556, 35)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(24, 13)
        Me.Label82.TabIndex = 73
        Me.Label82.Text = "CIA"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.numDownloadFWGiorno)
        Me.GroupBox2.Controls.Add(Me.Label81)
        Me.GroupBox2.Controls.Add(Me.Label79)
        Me.GroupBox2.Controls.Add(Me.numDownloadFWAnno)
        Me.GroupBox2.Controls.Add(Me.Label80)
        Me.GroupBox2.Controls.Add(Me.Label78)
        Me.GroupBox2.Controls.Add(Me.numDownloadFWMese)
        Me.GroupBox2.Location = New System.Drawing.Point(244, 27)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(164, 158)
        Me.GroupBox2.TabIndex = 72
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Entrata in vigore Software"
        '
        'numDownloadFWGiorno
        '
        Me.numDownloadFWGiorno.Location = New System.Drawing.Point(97, 112)
        Me.numDownloadFWGiorno.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.numDownloadFWGiorno.Name = "numDownloadFWGiorno"
        Me.numDownloadFWGiorno.Size = New System.Drawing.Size(48, 20)
        Me.numDownloadFWGiorno.TabIndex = 70
        Me.numDownloadFWGiorno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numDownloadFWGiorno.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(83, 36)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(19, 13)
        Me.Label81.TabIndex = 71
        Me.Label81.Text = "20"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(16, 36)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(38, 13)
        Me.Label79.TabIndex = 65
        Me.Label79.Text = "ANNO"
        '
        'numDownloadFWAnno
        '
        Me.numDownloadFWAnno.Location = New System.Drawing.Point(108, 34)
        Me.numDownloadFWAnno.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numDownloadFWAnno.Name = "numDownloadFWAnno"
        Me.numDownloadFWAnno.Size = New System.Drawing.Size(37, 20)
        Me.numDownloadFWAnno.TabIndex = 66
        Me.numDownloadFWAnno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numDownloadFWAnno.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(17, 114)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(50, 13)
        Me.Label80.TabIndex = 69
        Me.Label80.Text = "GIORNO"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(17, 75)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(37, 13)
        Me.Label78.TabIndex = 67
        Me.Label78.Text = "MESE"
        '
        'numDownloadFWMese
        '
        Me.numDownloadFWMese.Location = New System.Drawing.Point(97, 73)
        Me.numDownloadFWMese.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.numDownloadFWMese.Name = "numDownloadFWMese"
        Me.numDownloadFWMese.Size = New System.Drawing.Size(48, 20)
        Me.numDownloadFWMese.TabIndex = 68
        Me.numDownloadFWMese.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numDownloadFWMese.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'numDownloadFWWDB
        '
        Me.numDownloadFWWDB.Hexadecimal = True
        Me.numDownloadFWWDB.Location = New System.Drawing.Point(163, 56)
        Me.numDownloadFWWDB.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numDownloadFWWDB.Name = "numDownloadFWWDB"
        Me.numDownloadFWWDB.Size = New System.Drawing.Size(48, 20)
        Me.numDownloadFWWDB.TabIndex = 62
        Me.numDownloadFWWDB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(57, 58)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(64, 13)
        Me.Label75.TabIndex = 61
        Me.Label75.Text = "WDB (HEX)"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label74)
        Me.TabPage2.Controls.Add(Me.txtExecuteFunNackCode)
        Me.TabPage2.Controls.Add(Me.txtExecutefunReply)
        Me.TabPage2.Controls.Add(Me.txtExecuteFunData)
        Me.TabPage2.Controls.Add(Me.Label76)
        Me.TabPage2.Controls.Add(Me.btnExecuteFun)
        Me.TabPage2.Controls.Add(Me.Label77)
        Me.TabPage2.Controls.Add(Me.numExecuteFunPses)
        Me.TabPage2.Controls.Add(Me.Label72)
        Me.TabPage2.Controls.Add(Me.numExecuteFunWdb)
        Me.TabPage2.Controls.Add(Me.Label73)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(772, 331)
        Me.TabPage2.TabIndex = 4
        Me.TabPage2.Text = "Execute Function"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(230, 280)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(64, 13)
        Me.Label74.TabIndex = 77
        Me.Label74.Text = "DATI NACK"
        Me.Label74.Visible = False
        '
        'txtExecuteFunNackCode
        '
        Me.txtExecuteFunNackCode.Location = New System.Drawing.Point(308, 277)
        Me.txtExecuteFunNackCode.MaxLength = 32
        Me.txtExecuteFunNackCode.Name = "txtExecuteFunNackCode"
        Me.txtExecuteFunNackCode.ReadOnly = True
        Me.txtExecuteFunNackCode.Size = New System.Drawing.Size(191, 20)
        Me.txtExecuteFunNackCode.TabIndex = 75
        Me.txtExecuteFunNackCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtExecuteFunNackCode.Visible = False
        '
        'txtExecutefunReply
        '
        Me.txtExecutefunReply.Location = New System.Drawing.Point(308, 239)
        Me.txtExecutefunReply.MaxLength = 32
        Me.txtExecutefunReply.Name = "txtExecutefunReply"
        Me.txtExecutefunReply.ReadOnly = True
        Me.txtExecutefunReply.Size = New System.Drawing.Size(191, 20)
        Me.txtExecutefunReply.TabIndex = 73
        Me.txtExecutefunReply.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtExecuteFunData
        '
        Me.txtExecuteFunData.Location = New System.Drawing.Point(85, 129)
        Me.txtExecuteFunData.MaxLength = 256
        Me.txtExecuteFunData.Name = "txtExecuteFunData"
        Me.txtExecuteFunData.Size = New System.Drawing.Size(536, 20)
        Me.txtExecuteFunData.TabIndex = 71
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(235, 242)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(61, 13)
        Me.Label76.TabIndex = 74
        Me.Label76.Text = "RISPOSTA"
        '
        'btnExecuteFun
        '
        Me.btnExecuteFun.Location = New System.Drawing.Point(655, 127)
        Me.btnExecuteFun.Name = "btnExecuteFun"
        Me.btnExecuteFun.Size = New System.Drawing.Size(96, 23)
        Me.btnExecuteFun.TabIndex = 72
        Me.btnExecuteFun.Text = "EXECUTE"
        Me.btnExecuteFun.UseVisualStyleBackColor = True
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(26, 132)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(32, 13)
        Me.Label77.TabIndex = 70
        Me.Label77.Text = "DATI"
        '
        'numExecuteFunPses
        '
        Me.numExecuteFunPses.Hexadecimal = True
        Me.numExecuteFunPses.Location = New System.Drawing.Point(139, 65)
        Me.numExecuteFunPses.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numExecuteFunPses.Name = "numExecuteFunPses"
        Me.numExecuteFunPses.Size = New System.Drawing.Size(48, 20)
        Me.numExecuteFunPses.TabIndex = 60
        Me.numExecuteFunPses.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(46, 67)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(72, 13)
        Me.Label72.TabIndex = 59
        Me.Label72.Text = "P_SES (HEX)"
        '
        'numExecuteFunWdb
        '
        Me.numExecuteFunWdb.Hexadecimal = True
        Me.numExecuteFunWdb.Location = New System.Drawing.Point(139, 26)
        Me.numExecuteFunWdb.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numExecuteFunWdb.Name = "numExecuteFunWdb"
        Me.numExecuteFunWdb.Size = New System.Drawing.Size(48, 20)
        Me.numExecuteFunWdb.TabIndex = 58
        Me.numExecuteFunWdb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(46, 28)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(64, 13)
        Me.Label73.TabIndex = 57
        Me.Label73.Text = "WDB (HEX)"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label71)
        Me.TabPage1.Controls.Add(Me.dataNack)
        Me.TabPage1.Controls.Add(Me.txtwriteRegReply)
        Me.TabPage1.Controls.Add(Me.txtWriteRegData)
        Me.TabPage1.Controls.Add(Me.Label69)
        Me.TabPage1.Controls.Add(Me.Label68)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.numWriteRegNumOggetti)
        Me.TabPage1.Controls.Add(Me.Label67)
        Me.TabPage1.Controls.Add(Me.numWriteRegPses)
        Me.TabPage1.Controls.Add(Me.Label66)
        Me.TabPage1.Controls.Add(Me.numWriteRegWdb)
        Me.TabPage1.Controls.Add(Me.Label65)
        Me.TabPage1.Controls.Add(Me.btnWriteReg)
        Me.TabPage1.Controls.Add(Me.Label64)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(772, 331)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "Write Register"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(229, 265)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(64, 13)
        Me.Label71.TabIndex = 69
        Me.Label71.Text = "DATI NACK"
        Me.Label71.Visible = False
        '
        'dataNack
        '
        Me.dataNack.Location = New System.Drawing.Point(307, 262)
        Me.dataNack.MaxLength = 32
        Me.dataNack.Name = "dataNack"
        Me.dataNack.ReadOnly = True
        Me.dataNack.Size = New System.Drawing.Size(191, 20)
        Me.dataNack.TabIndex = 67
        Me.dataNack.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.dataNack.Visible = False
        '
        'txtwriteRegReply
        '
        Me.txtwriteRegReply.Location = New System.Drawing.Point(307, 224)
        Me.txtwriteRegReply.MaxLength = 32
        Me.txtwriteRegReply.Name = "txtwriteRegReply"
        Me.txtwriteRegReply.ReadOnly = True
        Me.txtwriteRegReply.Size = New System.Drawing.Size(191, 20)
        Me.txtwriteRegReply.TabIndex = 64
        Me.txtwriteRegReply.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWriteRegData
        '
        Me.txtWriteRegData.Location = New System.Drawing.Point(86, 170)
        Me.txtWriteRegData.MaxLength = 256
        Me.txtWriteRegData.Name = "txtWriteRegData"
        Me.txtWriteRegData.Size = New System.Drawing.Size(536, 20)
        Me.txtWriteRegData.TabIndex = 46
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(34, 127)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(55, 13)
        Me.Label69.TabIndex = 66
        Me.Label69.Text = "(decimale)"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(234, 227)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(61, 13)
        Me.Label68.TabIndex = 65
        Me.Label68.Text = "RISPOSTA"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.writeAttDefault)
        Me.GroupBox1.Controls.Add(Me.writeAttQlf)
        Me.GroupBox1.Controls.Add(Me.writeAttVal)
        Me.GroupBox1.Controls.Add(Me.writeAttAccess)
        Me.GroupBox1.Location = New System.Drawing.Point(216, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(194, 76)
        Me.GroupBox1.TabIndex = 63
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Attributi da scrivere"
        '
        'writeAttDefault
        '
        Me.writeAttDefault.AutoSize = True
        Me.writeAttDefault.Location = New System.Drawing.Point(112, 47)
        Me.writeAttDefault.Name = "writeAttDefault"
        Me.writeAttDefault.Size = New System.Drawing.Size(60, 17)
        Me.writeAttDefault.TabIndex = 62
        Me.writeAttDefault.Text = "Default"
        Me.writeAttDefault.UseVisualStyleBackColor = True
        '
        'writeAttQlf
        '
        Me.writeAttQlf.AutoSize = True
        Me.writeAttQlf.Location = New System.Drawing.Point(21, 21)
        Me.writeAttQlf.Name = "writeAttQlf"
        Me.writeAttQlf.Size = New System.Drawing.Size(85, 17)
        Me.writeAttQlf.TabIndex = 59
        Me.writeAttQlf.Text = "Qualificatore"
        Me.writeAttQlf.UseVisualStyleBackColor = True
        '
        'writeAttVal
        '
        Me.writeAttVal.AutoSize = True
        Me.writeAttVal.Location = New System.Drawing.Point(21, 47)
        Me.writeAttVal.Name = "writeAttVal"
        Me.writeAttVal.Size = New System.Drawing.Size(56, 17)
        Me.writeAttVal.TabIndex = 61
        Me.writeAttVal.Text = "Valore"
        Me.writeAttVal.UseVisualStyleBackColor = True
        '
        'writeAttAccess
        '
        Me.writeAttAccess.AutoSize = True
        Me.writeAttAccess.Location = New System.Drawing.Point(112, 21)
        Me.writeAttAccess.Name = "writeAttAccess"
        Me.writeAttAccess.Size = New System.Drawing.Size(67, 17)
        Me.writeAttAccess.TabIndex = 60
        Me.writeAttAccess.Text = "Accesso"
        Me.writeAttAccess.UseVisualStyleBackColor = True
        '
        'numWriteRegNumOggetti
        '
        Me.numWriteRegNumOggetti.Location = New System.Drawing.Point(118, 112)
        Me.numWriteRegNumOggetti.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numWriteRegNumOggetti.Name = "numWriteRegNumOggetti"
        Me.numWriteRegNumOggetti.Size = New System.Drawing.Size(48, 20)
        Me.numWriteRegNumOggetti.TabIndex = 58
        Me.numWriteRegNumOggetti.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(25, 114)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(79, 13)
        Me.Label67.TabIndex = 57
        Me.Label67.Text = "Numero oggetti"
        '
        'numWriteRegPses
        '
        Me.numWriteRegPses.Hexadecimal = True
        Me.numWriteRegPses.Location = New System.Drawing.Point(118, 73)
        Me.numWriteRegPses.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numWriteRegPses.Name = "numWriteRegPses"
        Me.numWriteRegPses.Size = New System.Drawing.Size(48, 20)
        Me.numWriteRegPses.TabIndex = 56
        Me.numWriteRegPses.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(25, 75)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(72, 13)
        Me.Label66.TabIndex = 55
        Me.Label66.Text = "P_SES (HEX)"
        '
        'numWriteRegWdb
        '
        Me.numWriteRegWdb.Hexadecimal = True
        Me.numWriteRegWdb.Location = New System.Drawing.Point(118, 34)
        Me.numWriteRegWdb.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numWriteRegWdb.Name = "numWriteRegWdb"
        Me.numWriteRegWdb.Size = New System.Drawing.Size(48, 20)
        Me.numWriteRegWdb.TabIndex = 54
        Me.numWriteRegWdb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(25, 36)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(64, 13)
        Me.Label65.TabIndex = 53
        Me.Label65.Text = "WDB (HEX)"
        '
        'btnWriteReg
        '
        Me.btnWriteReg.Location = New System.Drawing.Point(656, 168)
        Me.btnWriteReg.Name = "btnWriteReg"
        Me.btnWriteReg.Size = New System.Drawing.Size(96, 23)
        Me.btnWriteReg.TabIndex = 47
        Me.btnWriteReg.Text = "WRITE"
        Me.btnWriteReg.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(27, 173)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(32, 13)
        Me.Label64.TabIndex = 45
        Me.Label64.Text = "DATI"
        '
        'EndSession
        '
        Me.EndSession.Controls.Add(Me.txtEsito)
        Me.EndSession.Controls.Add(Me.btnEndSession)
        Me.EndSession.Location = New System.Drawing.Point(4, 22)
        Me.EndSession.Name = "EndSession"
        Me.EndSession.Padding = New System.Windows.Forms.Padding(3)
        Me.EndSession.Size = New System.Drawing.Size(772, 331)
        Me.EndSession.TabIndex = 2
        Me.EndSession.Text = "EndSession"
        Me.EndSession.UseVisualStyleBackColor = True
        '
        'txtEsito
        '
        Me.txtEsito.Location = New System.Drawing.Point(337, 202)
        Me.txtEsito.MaxLength = 6
        Me.txtEsito.Name = "txtEsito"
        Me.txtEsito.ReadOnly = True
        Me.txtEsito.Size = New System.Drawing.Size(97, 20)
        Me.txtEsito.TabIndex = 51
        '
        'btnEndSession
        '
        Me.btnEndSession.Location = New System.Drawing.Point(267, 127)
        Me.btnEndSession.Name = "btnEndSession"
        Me.btnEndSession.Size = New System.Drawing.Size(235, 23)
        Me.btnEndSession.TabIndex = 46
        Me.btnEndSession.Text = "SEND END SESSION"
        Me.btnEndSession.UseVisualStyleBackColor = True
        '
        'Authentication
        '
        Me.Authentication.Controls.Add(Me.Label63)
        Me.Authentication.Controls.Add(Me.Label62)
        Me.Authentication.Controls.Add(Me.Label61)
        Me.Authentication.Controls.Add(Me.Label57)
        Me.Authentication.Controls.Add(Me.Label58)
        Me.Authentication.Controls.Add(Me.Label59)
        Me.Authentication.Controls.Add(Me.Label60)
        Me.Authentication.Controls.Add(Me.txtID_SFTW_dev_auth)
        Me.Authentication.Controls.Add(Me.txtID_SFTW_F_auth)
        Me.Authentication.Controls.Add(Me.txtID_SFTW_C_auth)
        Me.Authentication.Controls.Add(Me.txtNEM_auth)
        Me.Authentication.Controls.Add(Me.txtShift_auth)
        Me.Authentication.Controls.Add(Me.txtID_PTDEV_auth)
        Me.Authentication.Controls.Add(Me.txtID_PTF_auth)
        Me.Authentication.Controls.Add(Me.txtID_PTPRE_auth)
        Me.Authentication.Controls.Add(Me.txtID_PTC_auth)
        Me.Authentication.Controls.Add(Me.txtDiagn_auth)
        Me.Authentication.Controls.Add(Me.txtSD_auth)
        Me.Authentication.Controls.Add(Me.txtOFG_auth)
        Me.Authentication.Controls.Add(Me.txtOL_abilita_auth)
        Me.Authentication.Controls.Add(Me.txtOL_stopgiorno_auth)
        Me.Authentication.Controls.Add(Me.txtOL_stopmese_auth)
        Me.Authentication.Controls.Add(Me.txtOL_startgiorno_auth)
        Me.Authentication.Controls.Add(Me.txtOL_startmese_auth)
        Me.Authentication.Controls.Add(Me.txtperiod_auth)
        Me.Authentication.Controls.Add(Me.txtGMT_auth)
        Me.Authentication.Controls.Add(Me.txtmin_auth)
        Me.Authentication.Controls.Add(Me.txtsec_auth)
        Me.Authentication.Controls.Add(Me.txthour_auth)
        Me.Authentication.Controls.Add(Me.txtweekday_auth)
        Me.Authentication.Controls.Add(Me.txtday_auth)
        Me.Authentication.Controls.Add(Me.txtmonth_auth)
        Me.Authentication.Controls.Add(Me.txtEmsize_auth)
        Me.Authentication.Controls.Add(Me.txtyear_auth)
        Me.Authentication.Controls.Add(Me.txtEmsizeTIPO_auth)
        Me.Authentication.Controls.Add(Me.txtNCG_auth)
        Me.Authentication.Controls.Add(Me.txtPDR_auth)
        Me.Authentication.Controls.Add(Me.txtPuk_S_auth)
        Me.Authentication.Controls.Add(Me.Label56)
        Me.Authentication.Controls.Add(Me.Label54)
        Me.Authentication.Controls.Add(Me.Label55)
        Me.Authentication.Controls.Add(Me.Label53)
        Me.Authentication.Controls.Add(Me.Label52)
        Me.Authentication.Controls.Add(Me.Label51)
        Me.Authentication.Controls.Add(Me.Label50)
        Me.Authentication.Controls.Add(Me.Label49)
        Me.Authentication.Controls.Add(Me.Label37)
        Me.Authentication.Controls.Add(Me.Label36)
        Me.Authentication.Controls.Add(Me.Label35)
        Me.Authentication.Controls.Add(Me.Label34)
        Me.Authentication.Controls.Add(Me.Label32)
        Me.Authentication.Controls.Add(Me.Label31)
        Me.Authentication.Controls.Add(Me.Label5)
        Me.Authentication.Controls.Add(Me.Label6)
        Me.Authentication.Controls.Add(Me.Label46)
        Me.Authentication.Controls.Add(Me.Label47)
        Me.Authentication.Controls.Add(Me.Label48)
        Me.Authentication.Controls.Add(Me.Label45)
        Me.Authentication.Controls.Add(Me.Label44)
        Me.Authentication.Controls.Add(Me.Label43)
        Me.Authentication.Controls.Add(Me.Label42)
        Me.Authentication.Controls.Add(Me.Label41)
        Me.Authentication.Controls.Add(Me.Label40)
        Me.Authentication.Controls.Add(Me.Label39)
        Me.Authentication.Controls.Add(Me.Label38)
        Me.Authentication.Controls.Add(Me.Label33)
        Me.Authentication.Controls.Add(Me.Label2)
        Me.Authentication.Controls.Add(Me.Label8)
        Me.Authentication.Controls.Add(Me.Label28)
        Me.Authentication.Controls.Add(Me.Label29)
        Me.Authentication.Controls.Add(Me.Label30)
        Me.Authentication.Controls.Add(Me.Label23)
        Me.Authentication.Controls.Add(Me.btnAuthentication)
        Me.Authentication.Location = New System.Drawing.Point(4, 22)
        Me.Authentication.Name = "Authentication"
        Me.Authentication.Padding = New System.Windows.Forms.Padding(3)
        Me.Authentication.Size = New System.Drawing.Size(772, 331)
        Me.Authentication.TabIndex = 1
        Me.Authentication.Text = "Authentication"
        Me.Authentication.UseVisualStyleBackColor = True
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(432, 103)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(64, 13)
        Me.Label63.TabIndex = 159
        Me.Label63.Text = "HEX(4 byte)"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(642, 176)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(57, 13)
        Me.Label62.TabIndex = 158
        Me.Label62.Text = "# software"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(551, 289)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(66, 13)
        Me.Label61.TabIndex = 157
        Me.Label61.Text = "Data entrata"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(570, 302)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(47, 13)
        Me.Label57.TabIndex = 156
        Me.Label57.Text = "in vigore"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(634, 273)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(65, 13)
        Me.Label58.TabIndex = 155
        Me.Label58.Text = "yyyy/mm/dd"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(580, 223)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(37, 13)
        Me.Label59.TabIndex = 154
        Me.Label59.Text = "Futuro"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(570, 197)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(47, 13)
        Me.Label60.TabIndex = 153
        Me.Label60.Text = "Corrente"
        '
        'txtID_SFTW_dev_auth
        '
        Me.txtID_SFTW_dev_auth.Location = New System.Drawing.Point(623, 292)
        Me.txtID_SFTW_dev_auth.MaxLength = 32
        Me.txtID_SFTW_dev_auth.Name = "txtID_SFTW_dev_auth"
        Me.txtID_SFTW_dev_auth.ReadOnly = True
        Me.txtID_SFTW_dev_auth.Size = New System.Drawing.Size(95, 20)
        Me.txtID_SFTW_dev_auth.TabIndex = 152
        '
        'txtID_SFTW_F_auth
        '
        Me.txtID_SFTW_F_auth.Location = New System.Drawing.Point(623, 220)
        Me.txtID_SFTW_F_auth.MaxLength = 32
        Me.txtID_SFTW_F_auth.Name = "txtID_SFTW_F_auth"
        Me.txtID_SFTW_F_auth.ReadOnly = True
        Me.txtID_SFTW_F_auth.Size = New System.Drawing.Size(95, 20)
        Me.txtID_SFTW_F_auth.TabIndex = 151
        '
        'txtID_SFTW_C_auth
        '
        Me.txtID_SFTW_C_auth.Location = New System.Drawing.Point(623, 194)
        Me.txtID_SFTW_C_auth.MaxLength = 32
        Me.txtID_SFTW_C_auth.Name = "txtID_SFTW_C_auth"
        Me.txtID_SFTW_C_auth.ReadOnly = True
        Me.txtID_SFTW_C_auth.Size = New System.Drawing.Size(95, 20)
        Me.txtID_SFTW_C_auth.TabIndex = 150
        '
        'txtNEM_auth
        '
        Me.txtNEM_auth.Location = New System.Drawing.Point(648, 77)
        Me.txtNEM_auth.MaxLength = 32
        Me.txtNEM_auth.Name = "txtNEM_auth"
        Me.txtNEM_auth.ReadOnly = True
        Me.txtNEM_auth.Size = New System.Drawing.Size(70, 20)
        Me.txtNEM_auth.TabIndex = 148
        '
        'txtShift_auth
        '
        Me.txtShift_auth.Location = New System.Drawing.Point(648, 51)
        Me.txtShift_auth.MaxLength = 32
        Me.txtShift_auth.Name = "txtShift_auth"
        Me.txtShift_auth.ReadOnly = True
        Me.txtShift_auth.Size = New System.Drawing.Size(70, 20)
        Me.txtShift_auth.TabIndex = 145
        '
        'txtID_PTDEV_auth
        '
        Me.txtID_PTDEV_auth.Location = New System.Drawing.Point(424, 292)
        Me.txtID_PTDEV_auth.MaxLength = 32
        Me.txtID_PTDEV_auth.Name = "txtID_PTDEV_auth"
        Me.txtID_PTDEV_auth.ReadOnly = True
        Me.txtID_PTDEV_auth.Size = New System.Drawing.Size(95, 20)
        Me.txtID_PTDEV_auth.TabIndex = 136
        '
        'txtID_PTF_auth
        '
        Me.txtID_PTF_auth.Location = New System.Drawing.Point(424, 246)
        Me.txtID_PTF_auth.MaxLength = 32
        Me.txtID_PTF_auth.Name = "txtID_PTF_auth"
        Me.txtID_PTF_auth.ReadOnly = True
        Me.txtID_PTF_auth.Size = New System.Drawing.Size(95, 20)
        Me.txtID_PTF_auth.TabIndex = 135
        '
        'txtID_PTPRE_auth
        '
        Me.txtID_PTPRE_auth.Location = New System.Drawing.Point(424, 220)
        Me.txtID_PTPRE_auth.MaxLength = 32
        Me.txtID_PTPRE_auth.Name = "txtID_PTPRE_auth"
        Me.txtID_PTPRE_auth.ReadOnly = True
        Me.txtID_PTPRE_auth.Size = New System.Drawing.Size(95, 20)
        Me.txtID_PTPRE_auth.TabIndex = 134
        '
        'txtID_PTC_auth
        '
        Me.txtID_PTC_auth.Location = New System.Drawing.Point(424, 194)
        Me.txtID_PTC_auth.MaxLength = 32
        Me.txtID_PTC_auth.Name = "txtID_PTC_auth"
        Me.txtID_PTC_auth.ReadOnly = True
        Me.txtID_PTC_auth.Size = New System.Drawing.Size(95, 20)
        Me.txtID_PTC_auth.TabIndex = 133
        '
        'txtDiagn_auth
        '
        Me.txtDiagn_auth.Location = New System.Drawing.Point(380, 120)
        Me.txtDiagn_auth.MaxLength = 32
        Me.txtDiagn_auth.Name = "txtDiagn_auth"
        Me.txtDiagn_auth.ReadOnly = True
        Me.txtDiagn_auth.Size = New System.Drawing.Size(180, 20)
        Me.txtDiagn_auth.TabIndex = 132
        '
        'txtSD_auth
        '
        Me.txtSD_auth.Location = New System.Drawing.Point(438, 80)
        Me.txtSD_auth.MaxLength = 32
        Me.txtSD_auth.Name = "txtSD_auth"
        Me.txtSD_auth.ReadOnly = True
        Me.txtSD_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtSD_auth.TabIndex = 130
        '
        'txtOFG_auth
        '
        Me.txtOFG_auth.Location = New System.Drawing.Point(438, 54)
        Me.txtOFG_auth.MaxLength = 32
        Me.txtOFG_auth.Name = "txtOFG_auth"
        Me.txtOFG_auth.ReadOnly = True
        Me.txtOFG_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtOFG_auth.TabIndex = 127
        '
        'txtOL_abilita_auth
        '
        Me.txtOL_abilita_auth.Location = New System.Drawing.Point(156, 254)
        Me.txtOL_abilita_auth.MaxLength = 32
        Me.txtOL_abilita_auth.Name = "txtOL_abilita_auth"
        Me.txtOL_abilita_auth.ReadOnly = True
        Me.txtOL_abilita_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtOL_abilita_auth.TabIndex = 126
        '
        'txtOL_stopgiorno_auth
        '
        Me.txtOL_stopgiorno_auth.Location = New System.Drawing.Point(273, 299)
        Me.txtOL_stopgiorno_auth.MaxLength = 32
        Me.txtOL_stopgiorno_auth.Name = "txtOL_stopgiorno_auth"
        Me.txtOL_stopgiorno_auth.ReadOnly = True
        Me.txtOL_stopgiorno_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtOL_stopgiorno_auth.TabIndex = 122
        '
        'txtOL_stopmese_auth
        '
        Me.txtOL_stopmese_auth.Location = New System.Drawing.Point(197, 299)
        Me.txtOL_stopmese_auth.MaxLength = 32
        Me.txtOL_stopmese_auth.Name = "txtOL_stopmese_auth"
        Me.txtOL_stopmese_auth.ReadOnly = True
        Me.txtOL_stopmese_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtOL_stopmese_auth.TabIndex = 121
        '
        'txtOL_startgiorno_auth
        '
        Me.txtOL_startgiorno_auth.Location = New System.Drawing.Point(121, 299)
        Me.txtOL_startgiorno_auth.MaxLength = 32
        Me.txtOL_startgiorno_auth.Name = "txtOL_startgiorno_auth"
        Me.txtOL_startgiorno_auth.ReadOnly = True
        Me.txtOL_startgiorno_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtOL_startgiorno_auth.TabIndex = 120
        '
        'txtOL_startmese_auth
        '
        Me.txtOL_startmese_auth.Location = New System.Drawing.Point(45, 299)
        Me.txtOL_startmese_auth.MaxLength = 32
        Me.txtOL_startmese_auth.Name = "txtOL_startmese_auth"
        Me.txtOL_startmese_auth.ReadOnly = True
        Me.txtOL_startmese_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtOL_startmese_auth.TabIndex = 118
        '
        'txtperiod_auth
        '
        Me.txtperiod_auth.Location = New System.Drawing.Point(272, 223)
        Me.txtperiod_auth.MaxLength = 32
        Me.txtperiod_auth.Name = "txtperiod_auth"
        Me.txtperiod_auth.ReadOnly = True
        Me.txtperiod_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtperiod_auth.TabIndex = 116
        '
        'txtGMT_auth
        '
        Me.txtGMT_auth.Location = New System.Drawing.Point(217, 223)
        Me.txtGMT_auth.MaxLength = 32
        Me.txtGMT_auth.Name = "txtGMT_auth"
        Me.txtGMT_auth.ReadOnly = True
        Me.txtGMT_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtGMT_auth.TabIndex = 115
        '
        'txtmin_auth
        '
        Me.txtmin_auth.Location = New System.Drawing.Point(102, 223)
        Me.txtmin_auth.MaxLength = 32
        Me.txtmin_auth.Name = "txtmin_auth"
        Me.txtmin_auth.ReadOnly = True
        Me.txtmin_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtmin_auth.TabIndex = 114
        '
        'txtsec_auth
        '
        Me.txtsec_auth.Location = New System.Drawing.Point(157, 223)
        Me.txtsec_auth.MaxLength = 32
        Me.txtsec_auth.Name = "txtsec_auth"
        Me.txtsec_auth.ReadOnly = True
        Me.txtsec_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtsec_auth.TabIndex = 105
        '
        'txthour_auth
        '
        Me.txthour_auth.Location = New System.Drawing.Point(47, 223)
        Me.txthour_auth.MaxLength = 32
        Me.txthour_auth.Name = "txthour_auth"
        Me.txthour_auth.ReadOnly = True
        Me.txthour_auth.Size = New System.Drawing.Size(39, 20)
        Me.txthour_auth.TabIndex = 104
        '
        'txtweekday_auth
        '
        Me.txtweekday_auth.Location = New System.Drawing.Point(271, 178)
        Me.txtweekday_auth.MaxLength = 32
        Me.txtweekday_auth.Name = "txtweekday_auth"
        Me.txtweekday_auth.ReadOnly = True
        Me.txtweekday_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtweekday_auth.TabIndex = 103
        '
        'txtday_auth
        '
        Me.txtday_auth.Location = New System.Drawing.Point(212, 178)
        Me.txtday_auth.MaxLength = 32
        Me.txtday_auth.Name = "txtday_auth"
        Me.txtday_auth.ReadOnly = True
        Me.txtday_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtday_auth.TabIndex = 102
        '
        'txtmonth_auth
        '
        Me.txtmonth_auth.Location = New System.Drawing.Point(157, 178)
        Me.txtmonth_auth.MaxLength = 32
        Me.txtmonth_auth.Name = "txtmonth_auth"
        Me.txtmonth_auth.ReadOnly = True
        Me.txtmonth_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtmonth_auth.TabIndex = 101
        '
        'txtEmsize_auth
        '
        Me.txtEmsize_auth.Location = New System.Drawing.Point(131, 106)
        Me.txtEmsize_auth.MaxLength = 32
        Me.txtEmsize_auth.Name = "txtEmsize_auth"
        Me.txtEmsize_auth.ReadOnly = True
        Me.txtEmsize_auth.Size = New System.Drawing.Size(111, 20)
        Me.txtEmsize_auth.TabIndex = 86
        '
        'txtyear_auth
        '
        Me.txtyear_auth.Location = New System.Drawing.Point(102, 178)
        Me.txtyear_auth.MaxLength = 32
        Me.txtyear_auth.Name = "txtyear_auth"
        Me.txtyear_auth.ReadOnly = True
        Me.txtyear_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtyear_auth.TabIndex = 80
        '
        'txtEmsizeTIPO_auth
        '
        Me.txtEmsizeTIPO_auth.Location = New System.Drawing.Point(131, 132)
        Me.txtEmsizeTIPO_auth.MaxLength = 32
        Me.txtEmsizeTIPO_auth.Name = "txtEmsizeTIPO_auth"
        Me.txtEmsizeTIPO_auth.ReadOnly = True
        Me.txtEmsizeTIPO_auth.Size = New System.Drawing.Size(111, 20)
        Me.txtEmsizeTIPO_auth.TabIndex = 78
        '
        'txtNCG_auth
        '
        Me.txtNCG_auth.Location = New System.Drawing.Point(131, 80)
        Me.txtNCG_auth.MaxLength = 32
        Me.txtNCG_auth.Name = "txtNCG_auth"
        Me.txtNCG_auth.ReadOnly = True
        Me.txtNCG_auth.Size = New System.Drawing.Size(39, 20)
        Me.txtNCG_auth.TabIndex = 76
        '
        'txtPDR_auth
        '
        Me.txtPDR_auth.Location = New System.Drawing.Point(131, 54)
        Me.txtPDR_auth.MaxLength = 32
        Me.txtPDR_auth.Name = "txtPDR_auth"
        Me.txtPDR_auth.ReadOnly = True
        Me.txtPDR_auth.Size = New System.Drawing.Size(180, 20)
        Me.txtPDR_auth.TabIndex = 74
        '
        'txtPuk_S_auth
        '
        Me.txtPuk_S_auth.Location = New System.Drawing.Point(77, 20)
        Me.txtPuk_S_auth.MaxLength = 32
        Me.txtPuk_S_auth.Name = "txtPuk_S_auth"
        Me.txtPuk_S_auth.Size = New System.Drawing.Size(235, 20)
        Me.txtPuk_S_auth.TabIndex = 68
        Me.txtPuk_S_auth.Visible = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(636, 163)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(82, 13)
        Me.Label56.TabIndex = 149
        Me.Label56.Text = "ID SOFTWARE"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(527, 80)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(102, 13)
        Me.Label54.TabIndex = 147
        Me.Label54.Text = "Num. eventi in coda"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(575, 54)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(54, 13)
        Me.Label55.TabIndex = 146
        Me.Label55.Text = "Time Shift"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(371, 302)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(47, 13)
        Me.Label53.TabIndex = 144
        Me.Label53.Text = "in vigore"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(353, 289)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(66, 13)
        Me.Label52.TabIndex = 143
        Me.Label52.Text = "Data entrata"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(435, 273)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(65, 13)
        Me.Label51.TabIndex = 142
        Me.Label51.Text = "yyyy/mm/dd"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(446, 176)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(50, 13)
        Me.Label50.TabIndex = 141
        Me.Label50.Text = "anno/PT"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(381, 249)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(37, 13)
        Me.Label49.TabIndex = 140
        Me.Label49.Text = "Futuro"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(356, 223)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(62, 13)
        Me.Label37.TabIndex = 139
        Me.Label37.Text = "Precedente"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(371, 197)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(47, 13)
        Me.Label36.TabIndex = 138
        Me.Label36.Text = "Corrente"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(377, 162)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(158, 13)
        Me.Label35.TabIndex = 137
        Me.Label35.Text = "ID-PROGRAMMA TARIFFARIO"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(311, 123)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(63, 13)
        Me.Label34.TabIndex = 131
        Me.Label34.Text = "Diagnostica"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(348, 83)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(84, 13)
        Me.Label32.TabIndex = 129
        Me.Label32.Text = "Stato dispositivo"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(334, 57)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(98, 13)
        Me.Label31.TabIndex = 128
        Me.Label31.Text = "Ora del giorno GAS"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(176, 280)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 125
        Me.Label5.Text = "Mese Stop"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(255, 280)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 124
        Me.Label6.Text = "Giorno Stop"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(101, 280)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(63, 13)
        Me.Label46.TabIndex = 123
        Me.Label46.Text = "Giorno Start"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(27, 257)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(114, 13)
        Me.Label47.TabIndex = 119
        Me.Label47.Text = " Abilitazione Ora legale"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(28, 280)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(58, 13)
        Me.Label48.TabIndex = 117
        Me.Label48.Text = "Mese Start"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(269, 201)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(43, 13)
        Me.Label45.TabIndex = 113
        Me.Label45.Text = "Periodo"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(227, 201)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(31, 13)
        Me.Label44.TabIndex = 112
        Me.Label44.Text = "GMT"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(153, 201)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(46, 13)
        Me.Label43.TabIndex = 111
        Me.Label43.Text = "Secondi"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(102, 201)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(35, 13)
        Me.Label42.TabIndex = 110
        Me.Label42.Text = "Minuti"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(255, 157)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(57, 13)
        Me.Label41.TabIndex = 109
        Me.Label41.Text = "GiornoSett"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(56, 201)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(24, 13)
        Me.Label40.TabIndex = 108
        Me.Label40.Text = "Ora"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(211, 157)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(38, 13)
        Me.Label39.TabIndex = 107
        Me.Label39.Text = "Giorno"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(156, 157)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(33, 13)
        Me.Label38.TabIndex = 106
        Me.Label38.Text = "Mese"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(44, 178)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(36, 13)
        Me.Label33.TabIndex = 95
        Me.Label33.Text = "DATA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 85
        Me.Label2.Text = "Tipo buffer eventi"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(108, 157)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 79
        Me.Label8.Text = "Anno"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(42, 109)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(89, 13)
        Me.Label28.TabIndex = 77
        Me.Label28.Text = "Size buffer eventi"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(26, 83)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(105, 13)
        Me.Label29.TabIndex = 75
        Me.Label29.Text = "Numero canali gestiti"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(74, 61)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(57, 13)
        Me.Label30.TabIndex = 73
        Me.Label30.Text = "Codice ID."
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(22, 20)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(42, 13)
        Me.Label23.TabIndex = 67
        Me.Label23.Text = "PUK_S"
        Me.Label23.Visible = False
        '
        'btnAuthentication
        '
        Me.btnAuthentication.Location = New System.Drawing.Point(325, 17)
        Me.btnAuthentication.Name = "btnAuthentication"
        Me.btnAuthentication.Size = New System.Drawing.Size(235, 23)
        Me.btnAuthentication.TabIndex = 45
        Me.btnAuthentication.Text = "AUTHENTICATION"
        Me.btnAuthentication.UseVisualStyleBackColor = True
        '
        'Identification
        '
        Me.Identification.Controls.Add(Me.txtEmsizeTIPO)
        Me.Identification.Controls.Add(Me.txtAN_CONT)
        Me.Identification.Controls.Add(Me.txtMAC)
        Me.Identification.Controls.Add(Me.txtPuk_S)
        Me.Identification.Controls.Add(Me.txtSYNCT)
        Me.Identification.Controls.Add(Me.txtCAP)
        Me.Identification.Controls.Add(Me.txtVS_PRO)
        Me.Identification.Controls.Add(Me.txtCCA)
        Me.Identification.Controls.Add(Me.txtVF)
        Me.Identification.Controls.Add(Me.txtCCODE)
        Me.Identification.Controls.Add(Me.txtEmsize)
        Me.Identification.Controls.Add(Me.txtNCG)
        Me.Identification.Controls.Add(Me.txtCIA)
        Me.Identification.Controls.Add(Me.txtPDR)
        Me.Identification.Controls.Add(Me.puk_c)
        Me.Identification.Controls.Add(Me.Label22)
        Me.Identification.Controls.Add(Me.Label21)
        Me.Identification.Controls.Add(Me.Label20)
        Me.Identification.Controls.Add(Me.Label19)
        Me.Identification.Controls.Add(Me.Label18)
        Me.Identification.Controls.Add(Me.Label16)
        Me.Identification.Controls.Add(Me.Label17)
        Me.Identification.Controls.Add(Me.Label14)
        Me.Identification.Controls.Add(Me.Label15)
        Me.Identification.Controls.Add(Me.Label13)
        Me.Identification.Controls.Add(Me.Label12)
        Me.Identification.Controls.Add(Me.Label11)
        Me.Identification.Controls.Add(Me.Label10)
        Me.Identification.Controls.Add(Me.Label9)
        Me.Identification.Controls.Add(Me.btnIdentification)
        Me.Identification.Controls.Add(Me.Label7)
        Me.Identification.Location = New System.Drawing.Point(4, 22)
        Me.Identification.Name = "Identification"
        Me.Identification.Padding = New System.Windows.Forms.Padding(3)
        Me.Identification.Size = New System.Drawing.Size(772, 331)
        Me.Identification.TabIndex = 0
        Me.Identification.Text = "Identification"
        Me.Identification.UseVisualStyleBackColor = True
        '
        'txtEmsizeTIPO
        '
        Me.txtEmsizeTIPO.Location = New System.Drawing.Point(120, 192)
        Me.txtEmsizeTIPO.MaxLength = 32
        Me.txtEmsizeTIPO.Name = "txtEmsizeTIPO"
        Me.txtEmsizeTIPO.ReadOnly = True
        Me.txtEmsizeTIPO.Size = New System.Drawing.Size(235, 20)
        Me.txtEmsizeTIPO.TabIndex = 72
        '
        'txtAN_CONT
        '
        Me.txtAN_CONT.Location = New System.Drawing.Point(120, 299)
        Me.txtAN_CONT.MaxLength = 32
        Me.txtAN_CONT.Name = "txtAN_CONT"
        Me.txtAN_CONT.ReadOnly = True
        Me.txtAN_CONT.Size = New System.Drawing.Size(235, 20)
        Me.txtAN_CONT.TabIndex = 70
        '
        'txtMAC
        '
        Me.txtMAC.Location = New System.Drawing.Point(120, 273)
        Me.txtMAC.MaxLength = 32
        Me.txtMAC.Name = "txtMAC"
        Me.txtMAC.ReadOnly = True
        Me.txtMAC.Size = New System.Drawing.Size(235, 20)
        Me.txtMAC.TabIndex = 68
        '
        'txtPuk_S
        '
        Me.txtPuk_S.Location = New System.Drawing.Point(120, 247)
        Me.txtPuk_S.MaxLength = 32
        Me.txtPuk_S.Name = "txtPuk_S"
        Me.txtPuk_S.ReadOnly = True
        Me.txtPuk_S.Size = New System.Drawing.Size(235, 20)
        Me.txtPuk_S.TabIndex = 66
        '
        'txtSYNCT
        '
        Me.txtSYNCT.Location = New System.Drawing.Point(531, 296)
        Me.txtSYNCT.MaxLength = 32
        Me.txtSYNCT.Name = "txtSYNCT"
        Me.txtSYNCT.ReadOnly = True
        Me.txtSYNCT.Size = New System.Drawing.Size(235, 20)
        Me.txtSYNCT.TabIndex = 64
        '
        'txtCAP
        '
        Me.txtCAP.Location = New System.Drawing.Point(531, 244)
        Me.txtCAP.MaxLength = 32
        Me.txtCAP.Name = "txtCAP"
        Me.txtCAP.ReadOnly = True
        Me.txtCAP.Size = New System.Drawing.Size(235, 20)
        Me.txtCAP.TabIndex = 62
        '
        'txtVS_PRO
        '
        Me.txtVS_PRO.Location = New System.Drawing.Point(531, 270)
        Me.txtVS_PRO.MaxLength = 32
        Me.txtVS_PRO.Name = "txtVS_PRO"
        Me.txtVS_PRO.ReadOnly = True
        Me.txtVS_PRO.Size = New System.Drawing.Size(235, 20)
        Me.txtVS_PRO.TabIndex = 60
        '
        'txtCCA
        '
        Me.txtCCA.Location = New System.Drawing.Point(531, 192)
        Me.txtCCA.MaxLength = 32
        Me.txtCCA.Name = "txtCCA"
        Me.txtCCA.ReadOnly = True
        Me.txtCCA.Size = New System.Drawing.Size(235, 20)
        Me.txtCCA.TabIndex = 58
        '
        'txtVF
        '
        Me.txtVF.Location = New System.Drawing.Point(531, 218)
        Me.txtVF.MaxLength = 32
        Me.txtVF.Name = "txtVF"
        Me.txtVF.ReadOnly = True
        Me.txtVF.Size = New System.Drawing.Size(235, 20)
        Me.txtVF.TabIndex = 56
        '
        'txtCCODE
        '
        Me.txtCCODE.Location = New System.Drawing.Point(531, 140)
        Me.txtCCODE.MaxLength = 32
        Me.txtCCODE.Name = "txtCCODE"
        Me.txtCCODE.ReadOnly = True
        Me.txtCCODE.Size = New System.Drawing.Size(235, 20)
        Me.txtCCODE.TabIndex = 54
        '
        'txtEmsize
        '
        Me.txtEmsize.Location = New System.Drawing.Point(120, 218)
        Me.txtEmsize.MaxLength = 32
        Me.txtEmsize.Name = "txtEmsize"
        Me.txtEmsize.ReadOnly = True
        Me.txtEmsize.Size = New System.Drawing.Size(235, 20)
        Me.txtEmsize.TabIndex = 52
        '
        'txtNCG
        '
        Me.txtNCG.Location = New System.Drawing.Point(120, 166)
        Me.txtNCG.MaxLength = 32
        Me.txtNCG.Name = "txtNCG"
        Me.txtNCG.ReadOnly = True
        Me.txtNCG.Size = New System.Drawing.Size(235, 20)
        Me.txtNCG.TabIndex = 50
        '
        'txtCIA
        '
        Me.txtCIA.Location = New System.Drawing.Point(531, 166)
        Me.txtCIA.MaxLength = 32
        Me.txtCIA.Name = "txtCIA"
        Me.txtCIA.ReadOnly = True
        Me.txtCIA.Size = New System.Drawing.Size(235, 20)
        Me.txtCIA.TabIndex = 48
        '
        'txtPDR
        '
        Me.txtPDR.Location = New System.Drawing.Point(120, 140)
        Me.txtPDR.MaxLength = 32
        Me.txtPDR.Name = "txtPDR"
        Me.txtPDR.ReadOnly = True
        Me.txtPDR.Size = New System.Drawing.Size(235, 20)
        Me.txtPDR.TabIndex = 46
        '
        'puk_c
        '
        Me.puk_c.Location = New System.Drawing.Point(120, 20)
        Me.puk_c.MaxLength = 32
        Me.puk_c.Name = "puk_c"
        Me.puk_c.Size = New System.Drawing.Size(235, 20)
        Me.puk_c.TabIndex = 43
        Me.puk_c.Text = "01020304050607080102030405060708"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(31, 195)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(90, 13)
        Me.Label22.TabIndex = 71
        Me.Label22.Text = "Tipo buffer eventi"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(3, 303)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(106, 13)
        Me.Label21.TabIndex = 69
        Me.Label21.Text = "Anagrafica contatore"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(90, 276)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(30, 13)
        Me.Label20.TabIndex = 67
        Me.Label20.Text = "MAC"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(78, 250)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 13)
        Me.Label19.TabIndex = 65
        Me.Label19.Text = "PUK_S"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(439, 299)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(86, 13)
        Me.Label18.TabIndex = 63
        Me.Label18.Text = "Tipo sincronismo"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(442, 247)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(83, 13)
        Me.Label16.TabIndex = 61
        Me.Label16.Text = "Classe apparato"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(428, 273)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(97, 13)
        Me.Label17.TabIndex = 59
        Me.Label17.Text = "Versione protocollo"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(368, 195)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(157, 13)
        Me.Label14.TabIndex = 57
        Me.Label14.Text = "Codice configurazione apparato"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(435, 221)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 13)
        Me.Label15.TabIndex = 55
        Me.Label15.Text = "Versione firmware"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(387, 143)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(138, 13)
        Me.Label13.TabIndex = 53
        Me.Label13.Text = "Codice costruttore apparato"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(31, 221)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(89, 13)
        Me.Label12.TabIndex = 51
        Me.Label12.Text = "Size buffer eventi"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 169)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(105, 13)
        Me.Label11.TabIndex = 49
        Me.Label11.Text = "Numero canali gestiti"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(378, 169)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(147, 13)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "Codice identificativo apparato"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(63, 147)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "Codice ID."
        '
        'btnIdentification
        '
        Me.btnIdentification.Location = New System.Drawing.Point(120, 58)
        Me.btnIdentification.Name = "btnIdentification"
        Me.btnIdentification.Size = New System.Drawing.Size(235, 23)
        Me.btnIdentification.TabIndex = 44
        Me.btnIdentification.Text = "IDENTIFICATION"
        Me.btnIdentification.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(56, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "PUK_C"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Identification)
        Me.TabControl1.Controls.Add(Me.Authentication)
        Me.TabControl1.Controls.Add(Me.EndSession)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(107, 112)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(780, 357)
        Me.TabControl1.TabIndex = 30
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label88)
        Me.TabPage4.Controls.Add(Me.Label90)
        Me.TabPage4.Controls.Add(Me.Label89)
        Me.TabPage4.Controls.Add(Me.Label87)
        Me.TabPage4.Controls.Add(Me.txtQueryRegNack)
        Me.TabPage4.Controls.Add(Me.txtQueryRegReply)
        Me.TabPage4.Controls.Add(Me.txtQueryRegIds)
        Me.TabPage4.Controls.Add(Me.Label70)
        Me.TabPage4.Controls.Add(Me.numQueryRegObjnum)
        Me.TabPage4.Controls.Add(Me.Label86)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Controls.Add(Me.btnQueryReg)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(772, 331)
        Me.TabPage4.TabIndex = 6
        Me.TabPage4.Text = "Query register"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(6, 147)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(156, 13)
        Me.Label88.TabIndex = 95
        Me.Label88.Text = "(HEX - 1 CARATTERE = 4 BIT)"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(18, 127)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(73, 13)
        Me.Label90.TabIndex = 94
        Me.Label90.Text = "CAMPO DATI"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(3, 244)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(111, 13)
        Me.Label89.TabIndex = 93
        Me.Label89.Text = "CAMPO DATI REPLY"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(16, 282)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(64, 13)
        Me.Label87.TabIndex = 92
        Me.Label87.Text = "DATI NACK"
        Me.Label87.Visible = False
        '
        'txtQueryRegNack
        '
        Me.txtQueryRegNack.Location = New System.Drawing.Point(117, 279)
        Me.txtQueryRegNack.MaxLength = 32
        Me.txtQueryRegNack.Name = "txtQueryRegNack"
        Me.txtQueryRegNack.ReadOnly = True
        Me.txtQueryRegNack.Size = New System.Drawing.Size(624, 20)
        Me.txtQueryRegNack.TabIndex = 91
        Me.txtQueryRegNack.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtQueryRegNack.Visible = False
        '
        'txtQueryRegReply
        '
        Me.txtQueryRegReply.Location = New System.Drawing.Point(117, 241)
        Me.txtQueryRegReply.MaxLength = 32
        Me.txtQueryRegReply.Name = "txtQueryRegReply"
        Me.txtQueryRegReply.ReadOnly = True
        Me.txtQueryRegReply.Size = New System.Drawing.Size(624, 20)
        Me.txtQueryRegReply.TabIndex = 89
        Me.txtQueryRegReply.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtQueryRegIds
        '
        Me.txtQueryRegIds.Location = New System.Drawing.Point(117, 124)
        Me.txtQueryRegIds.MaxLength = 256
        Me.txtQueryRegIds.Name = "txtQueryRegIds"
        Me.txtQueryRegIds.Size = New System.Drawing.Size(624, 20)
        Me.txtQueryRegIds.TabIndex = 88
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(51, 42)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(55, 13)
        Me.Label70.TabIndex = 87
        Me.Label70.Text = "(decimale)"
        '
        'numQueryRegObjnum
        '
        Me.numQueryRegObjnum.Location = New System.Drawing.Point(135, 27)
        Me.numQueryRegObjnum.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numQueryRegObjnum.Name = "numQueryRegObjnum"
        Me.numQueryRegObjnum.Size = New System.Drawing.Size(48, 20)
        Me.numQueryRegObjnum.TabIndex = 86
        Me.numQueryRegObjnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(42, 29)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(79, 13)
        Me.Label86.TabIndex = 85
        Me.Label86.Text = "Numero oggetti"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.checkQueryRegDefault)
        Me.GroupBox3.Controls.Add(Me.checkQueryRegQlf)
        Me.GroupBox3.Controls.Add(Me.checkQueryRegValue)
        Me.GroupBox3.Controls.Add(Me.checkQueryRegAccess)
        Me.GroupBox3.Location = New System.Drawing.Point(221, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(194, 76)
        Me.GroupBox3.TabIndex = 84
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Attributi da scrivere"
        '
        'checkQueryRegDefault
        '
        Me.checkQueryRegDefault.AutoSize = True
        Me.checkQueryRegDefault.Location = New System.Drawing.Point(112, 47)
        Me.checkQueryRegDefault.Name = "checkQueryRegDefault"
        Me.checkQueryRegDefault.Size = New System.Drawing.Size(60, 17)
        Me.checkQueryRegDefault.TabIndex = 62
        Me.checkQueryRegDefault.Text = "Default"
        Me.checkQueryRegDefault.UseVisualStyleBackColor = True
        '
        'checkQueryRegQlf
        '
        Me.checkQueryRegQlf.AutoSize = True
        Me.checkQueryRegQlf.Location = New System.Drawing.Point(21, 21)
        Me.checkQueryRegQlf.Name = "checkQueryRegQlf"
        Me.checkQueryRegQlf.Size = New System.Drawing.Size(85, 17)
        Me.checkQueryRegQlf.TabIndex = 59
        Me.checkQueryRegQlf.Text = "Qualificatore"
        Me.checkQueryRegQlf.UseVisualStyleBackColor = True
        '
        'checkQueryRegValue
        '
        Me.checkQueryRegValue.AutoSize = True
        Me.checkQueryRegValue.Location = New System.Drawing.Point(21, 47)
        Me.checkQueryRegValue.Name = "checkQueryRegValue"
        Me.checkQueryRegValue.Size = New System.Drawing.Size(56, 17)
        Me.checkQueryRegValue.TabIndex = 61
        Me.checkQueryRegValue.Text = "Valore"
        Me.checkQueryRegValue.UseVisualStyleBackColor = True
        '
        'checkQueryRegAccess
        '
        Me.checkQueryRegAccess.AutoSize = True
        Me.checkQueryRegAccess.Location = New System.Drawing.Point(112, 21)
        Me.checkQueryRegAccess.Name = "checkQueryRegAccess"
        Me.checkQueryRegAccess.Size = New System.Drawing.Size(67, 17)
        Me.checkQueryRegAccess.TabIndex = 60
        Me.checkQueryRegAccess.Text = "Accesso"
        Me.checkQueryRegAccess.UseVisualStyleBackColor = True
        '
        'btnQueryReg
        '
        Me.btnQueryReg.Location = New System.Drawing.Point(388, 195)
        Me.btnQueryReg.Name = "btnQueryReg"
        Me.btnQueryReg.Size = New System.Drawing.Size(96, 23)
        Me.btnQueryReg.TabIndex = 83
        Me.btnQueryReg.Text = "QUERY"
        Me.btnQueryReg.UseVisualStyleBackColor = True
        '
        'btnCall
        '
        Me.btnCall.Location = New System.Drawing.Point(652, 54)
        Me.btnCall.Name = "btnCall"
        Me.btnCall.Size = New System.Drawing.Size(75, 23)
        Me.btnCall.TabIndex = 58
        Me.btnCall.Text = "CALL"
        Me.btnCall.UseVisualStyleBackColor = True
        Me.btnCall.Visible = False
        '
        'btnHangUp
        '
        Me.btnHangUp.Location = New System.Drawing.Point(652, 78)
        Me.btnHangUp.Name = "btnHangUp"
        Me.btnHangUp.Size = New System.Drawing.Size(75, 23)
        Me.btnHangUp.TabIndex = 59
        Me.btnHangUp.Text = "HANG UP"
        Me.btnHangUp.UseVisualStyleBackColor = True
        Me.btnHangUp.Visible = False
        '
        'checkSMS
        '
        Me.checkSMS.AutoSize = True
        Me.checkSMS.Location = New System.Drawing.Point(282, 78)
        Me.checkSMS.Name = "checkSMS"
        Me.checkSMS.Size = New System.Drawing.Size(49, 17)
        Me.checkSMS.TabIndex = 60
        Me.checkSMS.Text = "SMS"
        Me.checkSMS.UseVisualStyleBackColor = True
        '
        'txtPhoneNum
        '
        Me.txtPhoneNum.Location = New System.Drawing.Point(742, 80)
        Me.txtPhoneNum.MaxLength = 20
        Me.txtPhoneNum.Name = "txtPhoneNum"
        Me.txtPhoneNum.Size = New System.Drawing.Size(145, 20)
        Me.txtPhoneNum.TabIndex = 63
        Me.txtPhoneNum.Text = "+390000000000"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(751, 60)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(115, 13)
        Me.Label92.TabIndex = 62
        Me.Label92.Text = "NUMERO TELEFONO"
        '
        'TestControlCTR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtPhoneNum)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.checkSMS)
        Me.Controls.Add(Me.btnHangUp)
        Me.Controls.Add(Me.btnCall)
        Me.Controls.Add(Me.profkey)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.operatornum)
        Me.Controls.Add(Me.profilenum)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.password)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbBaudRate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTimeout)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAddr)
        Me.Controls.Add(Me.btnClearLog)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnGetSerialPorts)
        Me.Controls.Add(Me.cmbPorts)
        Me.Name = "TestControlCTR"
        Me.Size = New System.Drawing.Size(901, 573)
        CType(Me.operatornum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.profilenum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numDownloadFWGiorno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDownloadFWAnno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDownloadFWMese, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDownloadFWWDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.numExecuteFunPses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numExecuteFunWdb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numWriteRegNumOggetti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numWriteRegPses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numWriteRegWdb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EndSession.ResumeLayout(False)
        Me.EndSession.PerformLayout()
        Me.Authentication.ResumeLayout(False)
        Me.Authentication.PerformLayout()
        Me.Identification.ResumeLayout(False)
        Me.Identification.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.numQueryRegObjnum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
