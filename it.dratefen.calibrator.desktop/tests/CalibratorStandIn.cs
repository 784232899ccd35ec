using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Threading;

/// <summary>
/// The calibrator stand-in, started through stubs/serial/standin.sh on a socat pty pair linked at
/// Device, for the tests of one class, or at another device with the machine id that args give;
/// what it writes to stderr is collected in Output.
/// </summary>
public sealed class CalibratorStandIn : IDisposable
{
    public const string Device = "/dev/ttyUSB20";
    private readonly Process process;
    private readonly StringBuilder output = new StringBuilder();

    public CalibratorStandIn() : this(Device) { }

    internal CalibratorStandIn(string device, params string[] args)
    {
        var root = AppDomain.CurrentDomain.BaseDirectory;
        while (!File.Exists(Path.Combine(root, "Suite.slnx"))) root = Path.GetDirectoryName(root.TrimEnd('/'));
        var info = new ProcessStartInfo("bash", string.Join(" ", Path.Combine(root, "stubs/serial/standin.sh"), device, "mono",
            Path.Combine(root, "stubs/CalibratorStandIn/bin/Debug/net48/CalibratorStandIn.exe"), string.Join(" ", args)))
        { UseShellExecute = false, RedirectStandardError = true };
        process = Process.Start(info);
        process.ErrorDataReceived += (s, e) => { lock (output) output.AppendLine(e.Data); };
        process.BeginErrorReadLine();
        for (int i = 0; i < 100 && !File.Exists(device); i++) Thread.Sleep(100);
    }

    public string Output { get { lock (output) return output.ToString(); } }

    public void Dispose()
    {
        Process.Start("kill", process.Id.ToString()).WaitForExit();
        process.WaitForExit(5000);
    }
}
