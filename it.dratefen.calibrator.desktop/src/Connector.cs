/*
 * Opens a Modbus RTU link to a device on a serial port, and scans every port that ModbusRtu lists
 * to find devices. Connect and the private Open first close any earlier bus and then create a new
 * ModbusRtu with fixed line settings, so one Connector holds at most one open bus. Discover probes
 * each port with short timeouts and reads the machine-id register. On a match it builds an MSC for
 * that port, closes it and adds it to Discovered. Read and Write subtract one from a register's
 * number to get the address sent on the bus.
 */
using it.dratefen.calibrator.desktop.models.Registers;
using it.dratefen.helpers;
using it.dratefen.log;
using it.dratefen.modbus;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace it.dratefen.calibrator.desktop
{
    public class Connector
    {
        /// <summary>
        /// Passed as the last ModbusRtu constructor argument. MSCDatalogger sets the same value as
        /// its bus address.
        /// </summary>
        private const int id = 25;
        private const int bits = 8;
        private const int rate = 115200;
        private const System.IO.Ports.Parity parity = System.IO.Ports.Parity.None;
        private const System.IO.Ports.StopBits stop = System.IO.Ports.StopBits.One;

        /// <summary>
        /// Applied only while Discover probes a port, so a port with no device fails quickly. Open
        /// uses timeout and retry in all other cases.
        /// </summary>
        private const int search_timeout = 500;
        private const int search_retry = 3;
        private const int timeout = 3000;
        private const int retry = 5;

        private const byte machine_id_msb = 0x7F;
        private const byte machine_id_lsb = 0x00;

        private ModbusRtu Bus;
        private bool debug = false;

        public event EventHandler<DeviceFoundEventArgs> OnDeviceFoundReceived;
        public event EventHandler<PortScanEventArgs> OnPortScan;

        public string Current { get; private set; }
        public int PortsCount
        {
            get 
            { 
                // Enumerates ModbusRtu.Ports again on every read of the property.
                return ModbusRtu.Ports.Count(); 
            }
        }
        public List<MSC> Discovered { get; private set; } = new List<MSC>();

        public bool Connected { get; private set; }
        /// <summary>
        /// The setter writes Bus.Debug, so a bus must already exist from an earlier Connect.
        /// </summary>
        public bool Debug { 
            get { return debug; } 
            set { 
                debug = value;
                Bus.Debug = value;
            }
        }
        public bool Available {
            get { return Bus.Available(null); }
        }
        
        /// <summary>
        /// Given a port, this connects at once. Without one, nothing is opened until Connect
        /// receives a port.
        /// </summary>
        public Connector(string port = null) {
            if (!string.IsNullOrEmpty(port)) { 
                Current = port;
                Connect(port);
            };
        }
        /// <summary>
        /// A null or empty port keeps the last Current, so Connect() reopens the port used before.
        /// </summary>
        public void Connect(string port = null) {
            if (!string.IsNullOrEmpty(port))
            {
                Current = port;
            };
            Open(Current);
        }
        public void Disconnect() {
            if (Bus != null)
            {
                Close();
            }
        }

        /// <summary>
        /// Disconnect closes any bus that is still open before it is replaced. The discover flag
        /// selects the short search timeout and retry count.
        /// </summary>
        private void Open(string port, bool discover = false) {
            Disconnect();
            Logs.Info("CONNECTING PORT {0}", port);
            Bus = new ModbusRtu(port, rate, bits, parity, stop, id);
            Bus.Open();
            Bus.Timeout = discover ? search_timeout : timeout;
            Bus.Retry = discover ? search_retry : retry;
            Connected = true;
        }
        private void Close() {
            Logs.Info("PORT {0} Closed", Current);
            Bus.Close();
            Connected = false;
        }
        public void Discover()
        {
            // Cleared first so that running the scan again does not list a device twice.
            Discovered.Clear();
            
            foreach (var item in ModbusRtu.Ports)
            {
                Logs.Info("SEARCHING PORT {0}", item);
                // The per-port Discover catches its own failures, so one bad port does not stop
                // the scan of the rest.
                Discover(item);
                
            }
        }

        private void Discover(string port) 
        {
            try
            {
                OnPortScan?.Invoke(this, new PortScanEventArgs { port = port, message = "OPENING" });
                Open(port, true);
                debug = true;
                byte[] machineId = Read(RegisterMap.MachineId);

                // The test passes only if both bytes match the expected machine id.
                if (machineId[1] == machine_id_msb && machineId[0] == machine_id_lsb)
                {
                    OnPortScan?.Invoke(this, new PortScanEventArgs { port = port, message = "FOUND" });
                    // The probe bus is closed before MSC opens its own Connector on the same port.
                    // The new MSC is then closed, so callers get it disconnected and must call its
                    // Connect.
                    Close();
                    MSC msc = new MSC(port);
                    msc.Close(false);
                    Discovered.Add(msc);
                    OnDeviceFoundReceived?.Invoke(this, new DeviceFoundEventArgs { MSC = msc, PortsFound = Discovered.Count });
                    Logs.Info("DISCOVERED ON PORT {0}", port);
                }
                else
                {
                    OnPortScan?.Invoke(this, new PortScanEventArgs { port = port, message = "SKIP" });
                    Logs.Info("SKIP PORT {0}", port);
                }
            }
            catch (Exception e)
            {
                // Any failure, such as an open error or no reply within the retries, is sent as
                // the scan message. The finally block still closes the port.
                OnPortScan?.Invoke(this, new PortScanEventArgs { port = port, message = e.Message});
                Logs.Error("ERROR DISCOVERY PORT {0}: {1}", port, e.Message);
            }
            finally
            {
                Close();
            }
            
        }

        public byte[] Read(ModbusRegister reg)
        {
            // Subtracting one turns the register number into the bus address: Register 10 is read
            // at address 9. RegToByteArray returns the words as bytes.
            return Bus.Read(Convert.ToUInt16(reg.Register - 1), reg.Length).RegToByteArray();
        }
        public void Write(ModbusRegister reg, ushort[] data) 
        { 
            Bus.Write(Convert.ToUInt16(reg.Register - 1), data);
        }
        /// <summary>
        /// data must have at least as many entries as regs. The pairs are written in list order.
        /// </summary>
        public void Write(List<ModbusRegister> regs, List<ushort[]> data)
        {
            for (int i = 0; i < regs.Count; i++)
            {
                Write(regs[i], data[i]);
            }
        }
    }
}
