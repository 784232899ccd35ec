// The short example: finds the calibrators on the serial ports, connects to the first one, prints
// its identity, changes its mode, sets one generation value and prints what it then reads.
// usage: CalibratorExample.exe MODALITY_KEY MODE [GENERATION_PROPERTY VALUE]
//   e.g. CalibratorExample.exe ThermocoupleK GENERATION TC 100
using System;
using System.Linq;
using System.Threading;
using it.dratefen.calibrator.desktop;
using it.dratefen.calibrator.desktop.models.Modes;

static class Program
{
    static int Main(string[] args)
    {
        var connector = new Connector();
        connector.OnPortScan += (s, e) => Console.WriteLine("PORT {0}: {1}", e.port, e.message);
        connector.OnDeviceFoundReceived += (s, e) => Console.WriteLine("DEVICE FOUND on {0} ({1} so far)", e.MSC.Port, e.PortsFound);
        connector.Discover();
        var msc = connector.Discovered.FirstOrDefault();
        if (msc == null)
        {
            Console.WriteLine("No calibrator found");
            return 1;
        }

        var refreshed = new AutoResetEvent(false);
        msc.OnRefreshed += (s, e) => refreshed.Set();
        msc.OnModeChanged += (s, e) => Console.WriteLine("MODE SENT {0} ({1})", e.Mode.Key, e.Mode.Code);
        msc.Connect();
        Console.WriteLine("Port {0}, firmware {1}, hardware {2}, serial number {3}", msc.Port, msc.Firmware, msc.Hardware, msc.SerialNumber);

        var mode = (MODE)Enum.Parse(typeof(MODE), args[1]);
        msc.ChangeMode(Modalities.List.Single(m => m.Key == args[0] && m.Mode == mode));
        if (args.Length > 3)
        {
            var property = msc.Generation.GetType().GetProperty(args[2]);
            property.SetValue(msc.Generation, Convert.ChangeType(args[3], property.PropertyType));
        }
        // The refresh after the one under way when the changes were queued shows them.
        for (int i = 0; i < 2; i++) refreshed.WaitOne(10000);

        Console.WriteLine("Mode: {0} ({1}, code {2})", msc.Mode.Modality.Key, msc.Mode.Modality.Mode, msc.Mode.Modality.Code);
        Print("Measures", msc.Measures);
        Print("Generation", msc.Generation);
        msc.Close();
        return 0;
    }

    static void Print(string title, object values)
    {
        Console.WriteLine(title + ":");
        foreach (var property in values.GetType().GetProperties().Where(p => p.DeclaringType == values.GetType()))
            Console.WriteLine("  {0} = {1}", property.Name, property.GetValue(values));
    }
}
