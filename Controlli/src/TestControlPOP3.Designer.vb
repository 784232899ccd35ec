<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestControlPOP3
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPsw = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAddr = New System.Windows.Forms.TextBox()
        Me.btnClearLog = New System.Windows.Forms.Button()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.btnGetEmails = New System.Windows.Forms.Button()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.numReadEmail = New System.Windows.Forms.NumericUpDown()
        Me.btnReadEmail = New System.Windows.Forms.Button()
        Me.btnToString = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        CType(Me.numReadEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(359, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Password"
        '
        'txtPsw
        '
        Me.txtPsw.Location = New System.Drawing.Point(362, 27)
        Me.txtPsw.Name = "txtPsw"
        Me.txtPsw.Size = New System.Drawing.Size(162, 20)
        Me.txtPsw.TabIndex = 29
        Me.txtPsw.Text = "PASSWORD"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(191, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "User"
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(194, 27)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(162, 20)
        Me.txtLogin.TabIndex = 27
        Me.txtLogin.Text = "user01"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "POP3 Addr."
        '
        'txtAddr
        '
        Me.txtAddr.Location = New System.Drawing.Point(13, 27)
        Me.txtAddr.Name = "txtAddr"
        Me.txtAddr.Size = New System.Drawing.Size(162, 20)
        Me.txtAddr.TabIndex = 25
        Me.txtAddr.Text = "203.0.113.10"
        '
        'btnClearLog
        '
        Me.btnClearLog.Location = New System.Drawing.Point(13, 204)
        Me.btnClearLog.Name = "btnClearLog"
        Me.btnClearLog.Size = New System.Drawing.Size(75, 23)
        Me.btnClearLog.TabIndex = 33
        Me.btnClearLog.Text = "Clear Log"
        Me.btnClearLog.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(13, 234)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(662, 85)
        Me.txtLog.TabIndex = 32
        '
        'btnGetEmails
        '
        Me.btnGetEmails.Location = New System.Drawing.Point(13, 65)
        Me.btnGetEmails.Name = "btnGetEmails"
        Me.btnGetEmails.Size = New System.Drawing.Size(75, 23)
        Me.btnGetEmails.TabIndex = 31
        Me.btnGetEmails.Text = "Get EMAILs"
        Me.btnGetEmails.UseVisualStyleBackColor = True
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(188, 67)
        Me.txtEmail.Multiline = True
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(487, 130)
        Me.txtEmail.TabIndex = 34
        '
        'numReadEmail
        '
        Me.numReadEmail.Location = New System.Drawing.Point(129, 68)
        Me.numReadEmail.Name = "numReadEmail"
        Me.numReadEmail.Size = New System.Drawing.Size(53, 20)
        Me.numReadEmail.TabIndex = 35
        '
        'btnReadEmail
        '
        Me.btnReadEmail.Location = New System.Drawing.Point(107, 103)
        Me.btnReadEmail.Name = "btnReadEmail"
        Me.btnReadEmail.Size = New System.Drawing.Size(75, 40)
        Me.btnReadEmail.TabIndex = 36
        Me.btnReadEmail.Text = "Read EMAIL"
        Me.btnReadEmail.UseVisualStyleBackColor = True
        '
        'btnToString
        '
        Me.btnToString.Location = New System.Drawing.Point(107, 149)
        Me.btnToString.Name = "btnToString"
        Me.btnToString.Size = New System.Drawing.Size(75, 23)
        Me.btnToString.TabIndex = 37
        Me.btnToString.Text = "ToString"
        Me.btnToString.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(107, 174)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 38
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'TestControlPOP3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnToString)
        Me.Controls.Add(Me.btnReadEmail)
        Me.Controls.Add(Me.numReadEmail)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.btnClearLog)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.btnGetEmails)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPsw)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLogin)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAddr)
        Me.Name = "TestControlPOP3"
        Me.Size = New System.Drawing.Size(712, 350)
        CType(Me.numReadEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPsw As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAddr As System.Windows.Forms.TextBox
    Friend WithEvents btnClearLog As System.Windows.Forms.Button
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents btnGetEmails As System.Windows.Forms.Button
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents numReadEmail As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnReadEmail As System.Windows.Forms.Button
    Friend WithEvents btnToString As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button

End Class
