<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestControlModem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnOpen = New System.Windows.Forms.Button
        Me.btnGetSerialPorts = New System.Windows.Forms.Button
        Me.cmbPorts = New System.Windows.Forms.ComboBox
        Me.btnClearLog = New System.Windows.Forms.Button
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtPin = New System.Windows.Forms.TextBox
        Me.txtCentroServizi = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtReplySendAT = New System.Windows.Forms.TextBox
        Me.txtSendAT = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSMS = New System.Windows.Forms.TextBox
        Me.txtSMSnumb = New System.Windows.Forms.TextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtRcvSMS = New System.Windows.Forms.TextBox
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtCallNumb = New System.Windows.Forms.TextBox
        Me.btnSend = New System.Windows.Forms.Button
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtDelSMSnumb = New System.Windows.Forms.TextBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(109, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "BaudRate"
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "14400", "19200", "28800", "38400", "57600", "115200"})
        Me.cmbBaudRate.Location = New System.Drawing.Point(112, 75)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(121, 21)
        Me.cmbBaudRate.TabIndex = 28
        Me.cmbBaudRate.Text = "9600"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(23, 110)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 27
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(23, 73)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(75, 23)
        Me.btnOpen.TabIndex = 26
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnGetSerialPorts
        '
        Me.btnGetSerialPorts.Location = New System.Drawing.Point(23, 23)
        Me.btnGetSerialPorts.Name = "btnGetSerialPorts"
        Me.btnGetSerialPorts.Size = New System.Drawing.Size(113, 23)
        Me.btnGetSerialPorts.TabIndex = 25
        Me.btnGetSerialPorts.Text = "Get Serial Ports"
        Me.btnGetSerialPorts.UseVisualStyleBackColor = True
        '
        'cmbPorts
        '
        Me.cmbPorts.FormattingEnabled = True
        Me.cmbPorts.Location = New System.Drawing.Point(142, 24)
        Me.cmbPorts.Name = "cmbPorts"
        Me.cmbPorts.Size = New System.Drawing.Size(190, 21)
        Me.cmbPorts.TabIndex = 24
        '
        'btnClearLog
        '
        Me.btnClearLog.Location = New System.Drawing.Point(23, 315)
        Me.btnClearLog.Name = "btnClearLog"
        Me.btnClearLog.Size = New System.Drawing.Size(75, 23)
        Me.btnClearLog.TabIndex = 31
        Me.btnClearLog.Text = "Clear Log"
        Me.btnClearLog.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(23, 345)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(662, 117)
        Me.txtLog.TabIndex = 30
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Location = New System.Drawing.Point(112, 110)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(577, 202)
        Me.TabControl1.TabIndex = 32
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.Label26)
        Me.TabPage1.Controls.Add(Me.txtPin)
        Me.TabPage1.Controls.Add(Me.txtCentroServizi)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(569, 176)
        Me.TabPage1.TabIndex = 7
        Me.TabPage1.Text = "Config"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(27, 72)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(25, 13)
        Me.Label25.TabIndex = 32
        Me.Label25.Text = "PIN"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(27, 24)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(72, 13)
        Me.Label26.TabIndex = 33
        Me.Label26.Text = "Centro Servizi"
        '
        'txtPin
        '
        Me.txtPin.Location = New System.Drawing.Point(30, 89)
        Me.txtPin.Name = "txtPin"
        Me.txtPin.Size = New System.Drawing.Size(70, 20)
        Me.txtPin.TabIndex = 30
        '
        'txtCentroServizi
        '
        Me.txtCentroServizi.Location = New System.Drawing.Point(30, 41)
        Me.txtCentroServizi.Name = "txtCentroServizi"
        Me.txtCentroServizi.Size = New System.Drawing.Size(186, 20)
        Me.txtCentroServizi.TabIndex = 31
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.txtReplySendAT)
        Me.TabPage2.Controls.Add(Me.txtSendAT)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(569, 176)
        Me.TabPage2.TabIndex = 8
        Me.TabPage2.Text = "Send_AT"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Reply"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "AT command"
        '
        'txtReplySendAT
        '
        Me.txtReplySendAT.Location = New System.Drawing.Point(26, 98)
        Me.txtReplySendAT.Name = "txtReplySendAT"
        Me.txtReplySendAT.Size = New System.Drawing.Size(524, 20)
        Me.txtReplySendAT.TabIndex = 34
        '
        'txtSendAT
        '
        Me.txtSendAT.Location = New System.Drawing.Point(26, 50)
        Me.txtSendAT.Name = "txtSendAT"
        Me.txtSendAT.Size = New System.Drawing.Size(339, 20)
        Me.txtSendAT.TabIndex = 35
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.txtSMS)
        Me.TabPage3.Controls.Add(Me.txtSMSnumb)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(569, 176)
        Me.TabPage3.TabIndex = 9
        Me.TabPage3.Text = "Send SMS"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "SMS"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Telephone Number"
        '
        'txtSMS
        '
        Me.txtSMS.Location = New System.Drawing.Point(26, 88)
        Me.txtSMS.Name = "txtSMS"
        Me.txtSMS.Size = New System.Drawing.Size(520, 20)
        Me.txtSMS.TabIndex = 38
        Me.txtSMS.Text = "Testo di prova"
        '
        'txtSMSnumb
        '
        Me.txtSMSnumb.Location = New System.Drawing.Point(26, 40)
        Me.txtSMSnumb.Name = "txtSMSnumb"
        Me.txtSMSnumb.Size = New System.Drawing.Size(150, 20)
        Me.txtSMSnumb.TabIndex = 39
        Me.txtSMSnumb.Text = "+39"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label6)
        Me.TabPage4.Controls.Add(Me.txtRcvSMS)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(569, 176)
        Me.TabPage4.TabIndex = 10
        Me.TabPage4.Text = "Receive SMS"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 13)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "SMS"
        '
        'txtRcvSMS
        '
        Me.txtRcvSMS.Location = New System.Drawing.Point(26, 41)
        Me.txtRcvSMS.Multiline = True
        Me.txtRcvSMS.Name = "txtRcvSMS"
        Me.txtRcvSMS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRcvSMS.Size = New System.Drawing.Size(520, 114)
        Me.txtRcvSMS.TabIndex = 41
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label7)
        Me.TabPage5.Controls.Add(Me.txtCallNumb)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(569, 176)
        Me.TabPage5.TabIndex = 11
        Me.TabPage5.Text = "Call"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(23, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 13)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "Telephone Number"
        '
        'txtCallNumb
        '
        Me.txtCallNumb.Location = New System.Drawing.Point(26, 37)
        Me.txtCallNumb.Name = "txtCallNumb"
        Me.txtCallNumb.Size = New System.Drawing.Size(150, 20)
        Me.txtCallNumb.TabIndex = 42
        Me.txtCallNumb.Text = "0"
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(23, 146)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.TabIndex = 33
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(569, 176)
        Me.TabPage6.TabIndex = 12
        Me.TabPage6.Text = "End Call"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Label8)
        Me.TabPage7.Controls.Add(Me.txtDelSMSnumb)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(569, 176)
        Me.TabPage7.TabIndex = 13
        Me.TabPage7.Text = "Delete SMS"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Message Number"
        '
        'txtDelSMSnumb
        '
        Me.txtDelSMSnumb.Location = New System.Drawing.Point(26, 50)
        Me.txtDelSMSnumb.Name = "txtDelSMSnumb"
        Me.txtDelSMSnumb.Size = New System.Drawing.Size(150, 20)
        Me.txtDelSMSnumb.TabIndex = 42
        Me.txtDelSMSnumb.Text = "1"
        '
        'TestControlModem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnClearLog)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbBaudRate)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnGetSerialPorts)
        Me.Controls.Add(Me.cmbPorts)
        Me.Name = "TestControlModem"
        Me.Size = New System.Drawing.Size(707, 477)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnGetSerialPorts As System.Windows.Forms.Button
    Friend WithEvents cmbPorts As System.Windows.Forms.ComboBox
    Friend WithEvents btnClearLog As System.Windows.Forms.Button
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtPin As System.Windows.Forms.TextBox
    Friend WithEvents txtCentroServizi As System.Windows.Forms.TextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtReplySendAT As System.Windows.Forms.TextBox
    Friend WithEvents txtSendAT As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSMS As System.Windows.Forms.TextBox
    Friend WithEvents txtSMSnumb As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRcvSMS As System.Windows.Forms.TextBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCallNumb As System.Windows.Forms.TextBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtDelSMSnumb As System.Windows.Forms.TextBox

End Class
