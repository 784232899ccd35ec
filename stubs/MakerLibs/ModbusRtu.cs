// Stand-in for the maker's it.dratefen.modbus library (served by no registry): the Modbus RTU
// master the calibrator's Connector calls, handing the work on to Controlli's clsSeriale and
// clsModbus.
using System;
using System.Collections.Generic;
using System.IO.Ports;
using System.Linq;
using Controlli;

namespace it.dratefen.modbus
{
    public class ModbusRtu
    {
        private readonly clsSeriale port = new clsSeriale();
        private readonly clsModbus modbus = new clsModbus();
        private readonly string name;
        private readonly int rate, bits;
        private readonly Parity parity;
        private readonly StopBits stop;
        private clsLog log;

        public static IEnumerable<string> Ports { get { return SerialPort.GetPortNames().OrderBy(p => p); } }

        public int Timeout { get { return modbus.Timeout; } set { modbus.Timeout = value; } }
        public int Retry { get { return modbus.nRetry; } set { modbus.nRetry = value; } }

        /// <summary>On, the frames sent and received are written to the console.</summary>
        public bool Debug
        {
            get { return log != null; }
            set
            {
                log = value ? new clsLog(100) : null;
                if (log != null) log.Updated += () => Console.WriteLine(log.getLog());
                modbus.setLog(ref log);
            }
        }

        public ModbusRtu(string port, int rate, int bits, Parity parity, StopBits stop, int id)
        {
            name = port;
            this.rate = rate;
            this.bits = bits;
            this.parity = parity;
            this.stop = stop;
            modbus.Address = id;
        }

        public void Open()
        {
            port.Serial_Open(name, rate, parity, bits, stop, 1000, Handshake.None);
            var com = port;
            modbus.Modbus_setSerial(ref com);
        }

        public void Close() { port.Serial_Close(); }

        /// <summary>Whether the port, or this master's own port when null, is open here.</summary>
        public bool Available(string portName)
        {
            return (portName == null || portName == name) && port.Serial_isOpen();
        }

        /// <summary>Holding registers from a 0-based address; no reply throws.</summary>
        public ushort[] Read(ushort start, ushort count)
        {
            int[] values = modbus.Read_Holding_Registers(start, count);
            if (values.Length == 0) throw new TimeoutException("No reply reading " + count + " registers at " + start);
            return values.Select(v => (ushort)v).ToArray();
        }

        /// <summary>Holding registers from a 0-based address; no reply throws.</summary>
        public void Write(ushort start, ushort[] data)
        {
            int[] values = data.Select(v => (int)v).ToArray();
            if (modbus.Write_Multiple_Register(start, values.Length, ref values).Length == 0)
                throw new TimeoutException("No reply writing " + data.Length + " registers at " + start);
        }
    }
}
