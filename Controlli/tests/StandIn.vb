Imports System.Diagnostics
Imports System.IO
Imports System.Linq

' The tests share one WinForms message loop and start stand-ins: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A device stand-in started through stubs/serial/standin.sh on a socat pty pair, linked at a
''' /dev/ttyUSBn name (or by a command that links it itself); what it writes to stderr is
''' collected in Output. Dispose stops it.
''' </summary>
Public Class StandIn
    Implements IDisposable

    Public Shared ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    Public ReadOnly Device As String
    Private ReadOnly mProcess As Process
    Private ReadOnly mOutput As New Text.StringBuilder

    Public Sub New(device As String, exe As String, ParamArray args As String())
        Me.New(device, {"bash", Path.Combine(Root, "stubs/serial/standin.sh"), device, "mono", Path.Combine(Root, exe)}.Concat(args))
    End Sub

    ''' <summary>Runs a command that links the device itself, such as tests/modbus_slave.py.</summary>
    Public Sub New(device As String, command As IEnumerable(Of String))
        Me.Device = device
        Dim info As New ProcessStartInfo(command.First(), String.Join(" ", command.Skip(1))) With {.UseShellExecute = False, .RedirectStandardError = True}
        mProcess = Process.Start(info)
        AddHandler mProcess.ErrorDataReceived, Sub(s, e)
                                                   SyncLock mOutput
                                                       mOutput.AppendLine(e.Data)
                                                   End SyncLock
                                               End Sub
        mProcess.BeginErrorReadLine()
        For i = 1 To 100
            If File.Exists(device) Then Exit For
            Threading.Thread.Sleep(100)
        Next
    End Sub

    Public ReadOnly Property Output As String
        Get
            SyncLock mOutput
                Return mOutput.ToString()
            End SyncLock
        End Get
    End Property

    Private Shared Function FindRoot(dir As String) As String
        Do Until File.Exists(Path.Combine(dir, "Suite.slnx"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        Return dir
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", mProcess.Id.ToString()).WaitForExit()
        mProcess.WaitForExit(5000)
    End Sub
End Class

''' <summary>Hosts a test control in a shown form and runs its message loop.</summary>
Public Class Gui
    Public Shared Function Host(control As Control) As Form
        Dim form As New Form With {.Width = 1000, .Height = 700}
        form.Controls.Add(control)
        form.Show()
        Pump(200)
        Return form
    End Function

    ''' <summary>Brings the button's tab pages to the front, then clicks it.</summary>
    Public Shared Sub Click(button As Button)
        Dim parent As Control = button.Parent
        Do While parent IsNot Nothing
            If TypeOf parent Is TabPage Then CType(parent.Parent, TabControl).SelectedTab = CType(parent, TabPage)
            parent = parent.Parent
        Loop
        button.PerformClick()
    End Sub

    ''' <summary>Lists the ports, picks the device at 9600 baud and opens it, as a user would.</summary>
    Public Shared Sub OpenPort(ports As ComboBox, baud As ComboBox, getPorts As Button, open As Button, device As String)
        Click(getPorts)
        Assert.Contains(device, ports.Items.Cast(Of String))
        ports.SelectedItem = device
        baud.SelectedItem = "9600"
        Click(open)
    End Sub

    Public Shared Sub Pump(ms As Integer)
        Dim until = Now.AddMilliseconds(ms)
        Do While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Class
