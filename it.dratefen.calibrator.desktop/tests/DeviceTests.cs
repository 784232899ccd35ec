using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text.RegularExpressions;
using System.Threading;
using it.dratefen.calibrator.desktop;
using it.dratefen.calibrator.desktop.models;
using it.dratefen.calibrator.desktop.models.Modes;
using it.dratefen.calibrator.desktop.models.Registers;
using Xunit;

/// <summary>
/// The device jobs, each against the calibrator stand-in that the class fixture runs.
/// </summary>
public class DeviceTests : IClassFixture<CalibratorStandIn>
{
    private const string Device = CalibratorStandIn.Device;
    private readonly CalibratorStandIn device;

    /// <summary>
    /// xUnit passes the one fixture instance that all tests of this class share.
    /// </summary>
    public DeviceTests(CalibratorStandIn device) { this.device = device; }

    /// <summary>Waits for three refreshes, so that what was queued before has been applied and read.</summary>
    private static void Settle(MSC msc)
    {
        var refreshed = new AutoResetEvent(false);
        EventHandler handler = (s, e) => refreshed.Set();
        msc.OnRefreshed += handler;
        // An AutoResetEvent keeps one signal however many refreshes come between waits, so this
        // waits for at least three refreshes. Three covers the refresh already under way when the
        // changes were queued. Each wait fails the test after 10 s.
        for (int i = 0; i < 3; i++) Assert.True(refreshed.WaitOne(10000), "no refresh");
        msc.OnRefreshed -= handler;
    }

    private static void Run(Action<MSC> job)
    {
        // The tests read identity right after construction, with no Connect call, and Close runs
        // even when the job throws.
        var msc = new MSC(Device);
        try { job(msc); } finally { msc.Close(); }
    }

    /// <summary>
    /// Regex.Escape makes the text match literally, so dots and spaces in it are not patterns.
    /// </summary>
    private int Count(string text) { return Regex.Matches(device.Output, Regex.Escape(text)).Count; }

    [Fact]
    public void DiscoveryFindsTheStandInAndSkipsOtherPorts()
    {
        var connector = new Connector();
        var scans = new List<PortScanEventArgs>();
        connector.OnPortScan += (s, e) => scans.Add(e);
        // Another device at the same address whose machine id matches only in its zero low byte.
        using (new CalibratorStandIn("/dev/ttyUSB21", "1200")) connector.Discover();
        Assert.Contains(scans, e => e.port == Device && e.message == "FOUND");
        Assert.DoesNotContain(scans, e => e.port != Device && e.message == "FOUND");
        Assert.Equal("1.2.3.4", connector.Discovered.Single().Firmware);
        // Discovery reads the firmware but leaves the found MSC unconnected.
        Assert.False(connector.Discovered.Single().Connected);
    }

    [Fact]
    public void ConnectReadsTheIdentityAndSetsTheClock()
    {
        Run(msc =>
        {
            Assert.Equal("1.2.3.4", msc.Firmware);
            Assert.Equal("03", msc.Hardware);
            Assert.Matches(@"^\d+_\d{4}$", msc.SerialNumber);
            Settle(msc);
            var set = Regex.Matches(device.Output, @"command 4 applied with (\d+) (\d+)").Cast<Match>().Last();
            // The two data words are the clock, low word first. Example: words 1 and 2 give 1 | 2
            // << 16 = 131073.
            long clock = long.Parse(set.Groups[1].Value) | long.Parse(set.Groups[2].Value) << 16;
            // The clock sent must be within the last 30 s of the current UTC Unix time.
            Assert.InRange(clock, DateTimeOffset.UtcNow.ToUnixTimeSeconds() - 30, DateTimeOffset.UtcNow.ToUnixTimeSeconds());
        });
    }

    [Fact]
    public void RefreshTakesTheDeviceValues()
    {
        Run(msc =>
        {
            Settle(msc);
            Assert.Equal(12.5f, msc.Measures.Current);
            Assert.Equal(50f, msc.Measures.Frequency);
            Assert.Equal(87.5f, msc.Status.BatteryLevel);
            Assert.Equal(msc.Status.Value, msc.Mode.Modality.Code);
            Assert.True(msc.Settings.PowerOffTime > 0);
            Assert.Equal(2, msc.Ramps.Type);
            Assert.Equal(4, msc.Ramps.LastPointId);
            // Only the first five ramp points are compared.
            Assert.Equal(new[] { 250, 500, 750, 1000, 1250 }, msc.Ramps.Points.Take(5));

            // Reads added one at a time while the bus polls.
            var statuses = new List<TaskStatus>();
            // The list is locked both here and at the assert below, since status events may come
            // from another thread.
            msc.Bus.OnChangeStatus += (s, e) => { lock (statuses) statuses.Add(msc.Bus.Status); };
            // Twenty single-register reads, added 37 ms apart, so they arrive while polling cycles
            // are running; the bus must never report ERROR.
            for (ushort register = 1000; register < 1020; register++)
            {
                msc.Bus.addRead(new ModbusRegister { Register = register, Length = 1 });
                Thread.Sleep(37);
            }
            Settle(msc);
            lock (statuses) Assert.DoesNotContain(TaskStatus.ERROR, statuses);
        });
    }

    [Fact]
    public void ChangeModeReachesTheDeviceAndReadsBack()
    {
        Run(msc =>
        {
            ModeEventArgs changed = null;
            msc.OnModeChanged += (s, e) => changed = e;
            var pt100 = Modalities.List.Single(m => m.Key == Calibrations.PT100_2W && m.Mode == MODE.MISURE);
            msc.ChangeMode(pt100);
            // OnModeChanged has already fired when ChangeMode returns.
            Assert.Same(pt100, changed.Mode);
            Settle(msc);
            Assert.Same(pt100, msc.Mode.Modality);
            Assert.Equal(pt100.Code, msc.Status.Value);
            // Command 1 is CHANGE_STATUS. The trailing space stops a code from matching the start
            // of a longer number.
            Assert.Contains("command 1 applied with " + pt100.Code + " ", device.Output);
            // Sending CHANGE_STATUS by hand with two extra words shows that every data word
            // reaches the device.
            msc.Bus.addCommand(RegisterCommands.CHANGE_STATUS, new ushort[] { pt100.Code, 7, 9 });
            Settle(msc);
            Assert.Contains("command 1 applied with " + pt100.Code + " 7 9", device.Output);
        });
    }

    [Fact]
    public void GenerationSettersAndPulseCommandsReachTheDevice()
    {
        Run(msc =>
        {
            var g = msc.Generation;
            g.Current = 12.25f; g.Voltage = 5.5f; g.TC = 150f; g.NTCmV = 2.5f; g.Rtd = 120.5f; g.LoadCell = 1.25f;
            g.PulseCount = 70000; g.PulseTimeON = 40; g.PulseTimeOFF = 60; g.PulseHi = 4.5f; g.PulseLow = 0.5f;
            g.SetCJ = 22.5f;
            Settle(msc);
            // CjManual is true because SetCJ was set.
            Assert.Equal(new object[] { 12.25f, 5.5f, 150f, 2.5f, 120.5f, 1.25f, 70000, 40, 60, 4.5f, 0.5f, 22.5f, true },
                new object[] { g.Current, g.Voltage, g.TC, g.NTCmV, g.Rtd, g.LoadCell, g.PulseCount, g.PulseTimeON, g.PulseTimeOFF, g.PulseHi, g.PulseLow, g.SetCJ, g.CjManual });
            g.CJ = 21f;
            g.StartPulse(2);
            Settle(msc);
            Assert.Equal(21f, g.CJ);
            // Setting CJ clears the manual cold-junction flag, the AND command queued in
            // BusRulesTests.
            Assert.False(g.CjManual);
            // Right after StartPulse, the remaining count equals the PulseCount of 70000.
            Assert.Equal(70000, g.PulseCounterRemaining);
            g.PausePulse();
            Settle(msc);
            Assert.True(g.PulsePaused);
            g.StartFreq();
            Settle(msc);
            Assert.False(g.PulsePaused);
            g.StopPulse();
            Settle(msc);
            Assert.True(g.PulsePaused);
            Assert.Equal(0, g.PulseCounterRemaining);
            // Command 9 must have been applied with a first word of 2, 4 and 1. The trailing space
            // stops 2 matching 20.
            foreach (var mode in new[] { 2, 4, 1 }) Assert.Contains("command 9 applied with " + mode + " ", device.Output);
            msc.Close();
            // A new MSC still reads 70000, so the value is held by the device, not by the object.
            Run(again => { Settle(again); Assert.Equal(70000, again.Generation.PulseCount); });
        });
    }

    [Fact]
    public void SettingsSettersReachTheDeviceAndReadBack()
    {
        Run(msc =>
        {
            var s = msc.Settings;
            s.PowerOffTime = 3;
            s.BeeperAlarm = false; s.BeeperAlarmGeneration = false; s.BeeperAlarmPowerOn = true; s.BeeperAlarmDatalogger = true;
            s.DataloggerRotate = true; s.DataloggerSampleRateMode = 2; s.DataloggerSampleRateValue = 30;
            Settle(msc);
            // These are boxed compares, so the expected values must have the same types as the
            // properties, such as ushort, to count as equal.
            Assert.Equal(new object[] { (ushort)3, false, false, true, true, true, (ushort)2, (ushort)30 },
                new object[] { s.PowerOffTime, s.BeeperAlarm, s.BeeperAlarmGeneration, s.BeeperAlarmPowerOn, s.BeeperAlarmDatalogger, s.DataloggerRotate, s.DataloggerSampleRateMode, s.DataloggerSampleRateValue });
            s.BeeperAlarmGeneration = true; s.DataloggerRotate = false; s.PowerOffTimer = 0;
            Settle(msc);
            Assert.True(s.BeeperAlarmGeneration);
            Assert.False(s.DataloggerRotate);
            Assert.True(s.PowerOffTimerEnabled);
            // PowerOffTimer 0 restarts the timer from PowerOffTime: 3 × 60 = 180.
            Assert.Equal(180, s.PowerOffTimer);
        });
    }

    [Fact]
    public void WriteSerialNumberReadsBackAfterANewConnect()
    {
        Run(msc =>
        {
            // Earlier writes leave freed slots in the bus's write queue.
            msc.Generation.TC = 345.5f; msc.Generation.Voltage = 7.25f; msc.Generation.Current = 4.5f;
            msc.Settings.DataloggerSampleRateValue = 45;
            Settle(msc);
            msc.SerialNumber = "456_7890";
            Assert.True(msc.WriteSerialNumber());
            Settle(msc);
            // Close and Connect on the same MSC read the identity again from the device.
            msc.Close();
            msc.Connect();
            Assert.Equal("456_7890", msc.SerialNumber);
            msc.SerialNumber = "45A_7890";
            // A serial number with a letter in it is rejected with false.
            Assert.False(msc.WriteSerialNumber());
        });
    }

    [Fact]
    public void PauseThenConnectResumesAndSendsTheModeAgain()
    {
        Run(msc =>
        {
            Settle(msc);
            var mode = msc.Mode.Modality;
            // Counted before the pause, because each Connect after Pause sends the current mode
            // again, one more each time.
            int sent = Count("command 1 applied with " + mode.Code + " ");
            msc.Pause();
            Assert.False(msc.Connected);
            Assert.Equal(TaskStatus.BUS_PAUSED, msc.Bus.Status);
            msc.Connect();
            Settle(msc);
            Assert.True(msc.Connected);
            Assert.Equal(sent + 1, Count("command 1 applied with " + mode.Code + " "));

            // Paused from a refresh, while its polling cycle is still under way.
            var paused = new ManualResetEvent(false);
            EventHandler pause = null;
            // The handler removes itself first so it pauses only once. Pausing inside OnRefreshed
            // happens while that polling cycle has not yet finished.
            pause = (s, e) => { msc.OnRefreshed -= pause; msc.Pause(); paused.Set(); };
            msc.OnRefreshed += pause;
            Assert.True(paused.WaitOne(10000));
            // The second lets the running cycle finish; the bus must still be paused afterwards.
            Thread.Sleep(1000);
            Assert.Equal(TaskStatus.BUS_PAUSED, msc.Bus.Status);
            msc.Connect();
            Settle(msc);
            Assert.Equal(sent + 2, Count("command 1 applied with " + mode.Code + " "));
            msc.Close();
            Assert.False(msc.Connected);
        });
    }

    [Fact]
    public void ConnectToADeviceThatDoesNotAnswerFails()
    {
        const string port = "/dev/ttyUSB21";
        MSC msc;
        using (new CalibratorStandIn(port)) { msc = new MSC(port); msc.Close(); }
        // A pty whose program never answers.
        var silent = Process.Start("socat", "PTY,link=" + port + ",raw,echo=0 EXEC:'sleep 120'");
        // Waits up to 10 s (100 × 100 ms) for the pty link to appear.
        for (int i = 0; i < 100 && !File.Exists(port); i++) Thread.Sleep(100);
        try
        {
            // Connect must throw and leave Connected false.
            Assert.ThrowsAny<Exception>(() => msc.Connect());
            Assert.False(msc.Connected);
        }
        finally { Process.Start("kill", silent.Id.ToString()).WaitForExit(); silent.WaitForExit(5000); }
    }

    [Fact]
    public void DataloggerDownloadReturnsTheRows()
    {
        // Download opens the port by its path, with no MSC.
        var rows = new MSCDatalogger().Download(Device);
        Assert.Equal(20, rows.Count);
        Assert.Equal(Enumerable.Range(1, 20).Select(i => (uint)i), rows.Select(r => r.Index));
        var last = rows[19];
        Assert.Equal(new DateTime(2024, 1, 1, 0, 19, 0, DateTimeKind.Utc), last.Timestamp);
        Assert.Equal(21.9f, last.Value1, 3);
        Assert.Equal(28.5f, last.Value2);
        Assert.Equal(1, last.Channel);
        Assert.Equal(5, last.Func);
    }

    [Fact]
    public void FirmwareUpdateSendsTheImageAndCompletes()
    {
        // 2500 bytes; the byte cast keeps the low eight bits of i·7.
        var image = Enumerable.Range(0, 2500).Select(i => (byte)(i * 7)).ToArray();
        var progress = new List<MSCFirmware.OnProgressEventArgs>();
        var firmware = new MSCFirmware(Device);
        firmware.OnProgress += (s, e) => progress.Add(e);
        firmware.Update(image);
        // 1024 and 2048 of 2500 bytes are 40.96 % and 81.92 %, which truncate to the 40 and 81
        // expected.
        Assert.Equal(new[] { 0, 40, 81 }, progress.Where(p => p.Message == "Updating...").Select(p => p.Percent));
        Assert.Contains(progress, p => p.Message.Contains("Sign Ok!"));
        var hash = BitConverter.ToString(SHA256.Create().ComputeHash(image)).Replace("-", "");
        Assert.Contains("image of 2500 bytes, SHA-256 " + hash, device.Output);
    }
}
