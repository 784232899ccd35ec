Public Class TestControlSeriale

    Private mCom As New clsSeriale				'serial port control
    Private mLog As New clsLog(100)				'logger

    ''' <summary>
    ''' load test control
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TestControlSeriale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' At start only port discovery is offered; the other controls appear as each step
        ' succeeds.
        btnGetSerialPorts.Visible = True
        btnOpen.Visible = False
        btnClose.Visible = False
        btnSend.Visible = False
        btnRcv.Visible = False
        txtSend.Visible = False
        txtRcv.Visible = False
        Label1.Visible = False
        btnClearRcv.Visible = False
        cmbBaudRate.Visible = False
        Label4.Visible = False

        ' start the log timer task
        Timer1.Start()
        ' set the log
        mCom.setLog(mLog)
    End Sub

    ''' <summary>
    ''' Ricerca le porte seriali disponibili e le elenca nella lista
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnGetSerialPorts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSerialPorts.Click
        Dim ports() As String = mCom.Get_Serial()

        cmbPorts.Items.Clear()
        For i As Integer = 0 To ports.Length - 1
            cmbPorts.Items.Add(ports(i))
        Next
        ' With no ports the list stays empty, and Open then does nothing.
        If ports.Length > 0 Then
            cmbPorts.SelectedIndex = 0
        End If

        btnOpen.Visible = Not btnClose.Visible
        cmbBaudRate.Visible = True
        Label4.Visible = True
    End Sub


    ''' <summary>
    ''' apre la porta seriale.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' Opening needs both a listed port and a listed baud rate; otherwise nothing happens.
        If cmbPorts.SelectedIndex < 0 OrElse cmbBaudRate.SelectedIndex < 0 Then Exit Sub
        ' The port opens as 8 data bits, no parity, one stop bit and no handshake.
        mCom.Serial_Open(CStr(cmbPorts.Items(cmbPorts.SelectedIndex)), CInt(cmbBaudRate.Items(cmbBaudRate.SelectedIndex)), System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, 200, System.IO.Ports.Handshake.None)
        ' The controls switch only after Serial_Open returns, so an exception leaves the
        ' closed-port layout.
        btnOpen.Visible = False
        btnClose.Visible = True
        btnSend.Visible = True
        btnRcv.Visible = True
        txtSend.Visible = True
        txtRcv.Visible = True
        Label1.Visible = True
        btnClearRcv.Visible = True
        cmbBaudRate.Enabled = False
    End Sub

    ''' <summary>
    ''' chiude la porta seriale.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        mCom.Serial_Close()
        btnOpen.Visible = True
        btnClose.Visible = False
        btnSend.Visible = False
        btnRcv.Visible = False
        txtSend.Visible = False
        txtRcv.Visible = False
        Label1.Visible = False
        btnClearRcv.Visible = False
        cmbBaudRate.Enabled = True
    End Sub

    ''' <summary>
    ''' routine per aggiornare il log.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AggiornaLog()
        Dim s As String = ""
        ' Each tick drains every queued entry; an empty string means the queue is empty. The text
        ' grows until Clear Log.
        Do
            s = mLog.getLog()
            If s = "" Then Exit Do
            txtLog.Text += s + vbCrLf
        Loop

    End Sub

    ''' <summary>
    ''' timer per l'aggiornamento delle info di log.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        AggiornaLog()
    End Sub

    ''' <summary>
    ''' Accetta un messaggio dalla porta seriale.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnRcv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRcv.Click
        Dim buff As Byte() = mCom.Serial_Receive()
        Dim i As Integer
        Dim s As String = ""
        For i = 0 To buff.Length - 1
            ' Each byte becomes " 0x" plus two hex digits, e.g. 10 gives " 0x0A".
            s += " 0x" + buff(i).ToString("X2")
        Next
        ' Receives add to the earlier text, which is removed only by Clear Rcv.
        txtRcv.Text += s

    End Sub

    ''' <summary>
    ''' pulisce la TextBox che riporta i messaggi di log.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearLog.Click
        txtLog.Text = ""
    End Sub

    ''' <summary>
    ''' pulir la TextBox dei messaggi ricevettuti
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClearRcv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearRcv.Click
        txtRcv.Text = ""
    End Sub

    ''' <summary>
    ''' invia un messaggio di comandi attraverso la porta seriale.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim str As String
        Dim buff As String
        Dim vec() As Byte
        Dim idx As Integer

        str = txtSend.Text.Trim + " "
        idx = 0
        Do
            ' str always ends in a space, so IndexOf finds a separator and the last number is
            ' taken too. Empty input leaves buff as "", which Byte.Parse rejects.
            buff = str.Substring(0, str.IndexOf(" "))
            ' The array grows by one element per number, keeping earlier values.
            ReDim Preserve vec(idx)
            ' Each token must be a decimal in 0 to 255; for example "300" or "0x10" makes
            ' Byte.Parse throw and nothing is sent.
            vec(idx) = Byte.Parse(buff)
            idx += 1
            ' Trim drops the separator and any extra spaces, so "10   20" still gives {10, 20}.
            str = str.Substring(str.IndexOf(" ")).Trim + " "
            ' Only the appended space is left once the last number has been read.
            If str.Trim.Length = 0 Then Exit Do
        Loop
        mCom.Serial_Send(vec)

    End Sub
End Class
