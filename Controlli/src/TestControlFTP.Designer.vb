<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestControlFTP
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("/")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TestControlFTP))
        Me.btnGetDir = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAddr = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPsw = New System.Windows.Forms.TextBox()
        Me.remoteDir = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClearLog = New System.Windows.Forms.Button()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnDelDir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnGetDir
        '
        Me.btnGetDir.Location = New System.Drawing.Point(14, 91)
        Me.btnGetDir.Name = "btnGetDir"
        Me.btnGetDir.Size = New System.Drawing.Size(75, 23)
        Me.btnGetDir.TabIndex = 18
        Me.btnGetDir.Text = "Get Dir"
        Me.btnGetDir.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "FTP Addr."
        '
        'txtAddr
        '
        Me.txtAddr.Location = New System.Drawing.Point(14, 30)
        Me.txtAddr.Name = "txtAddr"
        Me.txtAddr.Size = New System.Drawing.Size(162, 20)
        Me.txtAddr.TabIndex = 19
        Me.txtAddr.Text = "203.0.113.10"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(192, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Login"
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(195, 30)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(162, 20)
        Me.txtLogin.TabIndex = 21
        Me.txtLogin.Text = "ftpuser"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(360, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Password"
        '
        'txtPsw
        '
        Me.txtPsw.Location = New System.Drawing.Point(363, 30)
        Me.txtPsw.Name = "txtPsw"
        Me.txtPsw.Size = New System.Drawing.Size(162, 20)
        Me.txtPsw.TabIndex = 23
        Me.txtPsw.Text = "YOUR_PASSWORD"
        '
        'remoteDir
        '
        Me.remoteDir.ImageIndex = 0
        Me.remoteDir.ImageList = Me.ImageList1
        Me.remoteDir.Location = New System.Drawing.Point(98, 91)
        Me.remoteDir.Name = "remoteDir"
        TreeNode1.ImageIndex = -2
        TreeNode1.Name = "root"
        TreeNode1.Text = "/"
        Me.remoteDir.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.remoteDir.SelectedImageIndex = 0
        Me.remoteDir.Size = New System.Drawing.Size(315, 224)
        Me.remoteDir.TabIndex = 25
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Dratefen.ico")
        '
        'btnClearLog
        '
        Me.btnClearLog.Location = New System.Drawing.Point(14, 327)
        Me.btnClearLog.Name = "btnClearLog"
        Me.btnClearLog.Size = New System.Drawing.Size(75, 23)
        Me.btnClearLog.TabIndex = 27
        Me.btnClearLog.Text = "Clear Log"
        Me.btnClearLog.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(14, 357)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(662, 85)
        Me.txtLog.TabIndex = 26
        '
        'Timer1
        '
        '
        'btnDelDir
        '
        Me.btnDelDir.Location = New System.Drawing.Point(450, 91)
        Me.btnDelDir.Name = "btnDelDir"
        Me.btnDelDir.Size = New System.Drawing.Size(75, 23)
        Me.btnDelDir.TabIndex = 28
        Me.btnDelDir.Text = "Del Dir"
        Me.btnDelDir.UseVisualStyleBackColor = True
        '
        'TestControlFTP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnDelDir)
        Me.Controls.Add(Me.btnClearLog)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.remoteDir)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPsw)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLogin)
        Me.Controls.Add(Me.btnGetDir)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAddr)
        Me.Name = "TestControlFTP"
        Me.Size = New System.Drawing.Size(697, 465)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnGetDir As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtAddr As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtLogin As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtPsw As TextBox
    Friend WithEvents remoteDir As TreeView
    Friend WithEvents btnClearLog As Button
    Friend WithEvents txtLog As TextBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnDelDir As Button
End Class
