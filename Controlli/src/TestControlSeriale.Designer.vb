<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestControlSeriale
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
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnOpen = New System.Windows.Forms.Button
        Me.btnGetSerialPorts = New System.Windows.Forms.Button
        Me.cmbPorts = New System.Windows.Forms.ComboBox
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnSend = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSend = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox
        Me.btnClearLog = New System.Windows.Forms.Button
        Me.txtRcv = New System.Windows.Forms.TextBox
        Me.btnRcv = New System.Windows.Forms.Button
        Me.btnClearRcv = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(14, 95)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(14, 64)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(75, 23)
        Me.btnOpen.TabIndex = 6
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnGetSerialPorts
        '
        Me.btnGetSerialPorts.Location = New System.Drawing.Point(14, 20)
        Me.btnGetSerialPorts.Name = "btnGetSerialPorts"
        Me.btnGetSerialPorts.Size = New System.Drawing.Size(113, 23)
        Me.btnGetSerialPorts.TabIndex = 5
        Me.btnGetSerialPorts.Text = "Get Serial Ports"
        Me.btnGetSerialPorts.UseVisualStyleBackColor = True
        '
        'cmbPorts
        '
        Me.cmbPorts.FormattingEnabled = True
        Me.cmbPorts.Location = New System.Drawing.Point(133, 21)
        Me.cmbPorts.Name = "cmbPorts"
        Me.cmbPorts.Size = New System.Drawing.Size(190, 21)
        Me.cmbPorts.TabIndex = 4
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(14, 273)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.Size = New System.Drawing.Size(530, 105)
        Me.txtLog.TabIndex = 8
        '
        'Timer1
        '
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(14, 133)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.TabIndex = 18
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(92, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Bytes to Send (decimal)"
        '
        'txtSend
        '
        Me.txtSend.Location = New System.Drawing.Point(95, 135)
        Me.txtSend.Name = "txtSend"
        Me.txtSend.Size = New System.Drawing.Size(449, 20)
        Me.txtSend.TabIndex = 19
        Me.txtSend.Text = "1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(130, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "BaudRate"
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "14400", "19200", "28800", "38400", "57600", "115200"})
        Me.cmbBaudRate.Location = New System.Drawing.Point(133, 65)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(121, 21)
        Me.cmbBaudRate.TabIndex = 24
        Me.cmbBaudRate.Text = "9600"
        '
        'btnClearLog
        '
        Me.btnClearLog.Location = New System.Drawing.Point(14, 244)
        Me.btnClearLog.Name = "btnClearLog"
        Me.btnClearLog.Size = New System.Drawing.Size(75, 23)
        Me.btnClearLog.TabIndex = 26
        Me.btnClearLog.Text = "Clear Log"
        Me.btnClearLog.UseVisualStyleBackColor = True
        '
        'txtRcv
        '
        Me.txtRcv.Location = New System.Drawing.Point(95, 162)
        Me.txtRcv.Multiline = True
        Me.txtRcv.Name = "txtRcv"
        Me.txtRcv.ReadOnly = True
        Me.txtRcv.Size = New System.Drawing.Size(449, 53)
        Me.txtRcv.TabIndex = 27
        '
        'btnRcv
        '
        Me.btnRcv.Location = New System.Drawing.Point(14, 162)
        Me.btnRcv.Name = "btnRcv"
        Me.btnRcv.Size = New System.Drawing.Size(75, 23)
        Me.btnRcv.TabIndex = 28
        Me.btnRcv.Text = "Receive"
        Me.btnRcv.UseVisualStyleBackColor = True
        '
        'btnClearRcv
        '
        Me.btnClearRcv.Location = New System.Drawing.Point(14, 192)
        Me.btnClearRcv.Name = "btnClearRcv"
        Me.btnClearRcv.Size = New System.Drawing.Size(75, 23)
        Me.btnClearRcv.TabIndex = 29
        Me.btnClearRcv.Text = "Clear Rcv"
        Me.btnClearRcv.UseVisualStyleBackColor = True
        '
        'TestControlSeriale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnClearRcv)
        Me.Controls.Add(Me.btnRcv)
        Me.Controls.Add(Me.txtRcv)
        Me.Controls.Add(Me.btnClearLog)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbBaudRate)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSend)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnGetSerialPorts)
        Me.Controls.Add(Me.cmbPorts)
        Me.Name = "TestControlSeriale"
        Me.Size = New System.Drawing.Size(580, 390)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnGetSerialPorts As System.Windows.Forms.Button
    Friend WithEvents cmbPorts As System.Windows.Forms.ComboBox
	Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnSend As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSend As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents cmbBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents btnClearLog As System.Windows.Forms.Button
    Friend WithEvents txtRcv As System.Windows.Forms.TextBox
    Friend WithEvents btnRcv As System.Windows.Forms.Button
    Friend WithEvents btnClearRcv As System.Windows.Forms.Button
End Class
