/*
 * Represents one device reached through a Connector, with the device's state split into updatable
 * models such as Settings, Status, Mode and Ramps. Building an MSC with a port or a connector
 * reads firmware, hardware and serial number. It then binds each model whose direct base type is
 * UpdatableProperty to the TaskBus read list, queues the current time, starts the bus and reads
 * the ramp configuration. After that, the bus polls the registers and raises OnRefreshed after
 * each read. Commands such as a mode change or a serial-number write are queued on the bus rather
 * than written directly. Pause keeps the bus state so that Connect can resume it, while Close
 * stops the bus.
 */
using it.dratefen.calibrator.desktop.models;
using it.dratefen.calibrator.desktop.models.Models;
using it.dratefen.calibrator.desktop.models.Registers;
using it.dratefen.helpers;
using it.dratefen.log;
using System;
using System.ComponentModel;
using System.Linq;
using static it.dratefen.calibrator.desktop.models.Models.Mode;
using static it.dratefen.calibrator.desktop.models.Models.Status;

namespace it.dratefen.calibrator.desktop
{
    public class MSC : ANotifyProperty, INotifyPropertyChanged
    {
        public string Firmware { get; private set; }
        public string Hardware { get; private set; }
        public string SerialNumber { get; set; }
        public string Port { get { return conn.Current; } }
        public bool Connected { get; private set; }

        public event EventHandler OnRefreshed;
        public event EventHandler<ModeEventArgs> OnModeChanged;

        private Connector conn = new Connector();

        public TaskBus Bus { get; private set; } = new TaskBus();

        public Settings Settings { get; private set; } = new Settings();
        public Status Status { get; private set; } = new Status();
        public Mode Mode { get; private set; } = new Mode();
        public Generation Generation { get; private set; } = new Generation();
        public Measures Measures { get; private set; } = new Measures();
        public Ramps Ramps { get; private set; } = new Ramps();

        
        
        
        public string Name { get; private set; } = "MSC";

        /// <summary>
        /// A placeholder with no port. Its Connector has never been connected.
        /// </summary>
        public MSC()
        {
            this.Name = "None";
            this.Firmware = "-";
            this.Hardware = "-";
            this.SerialNumber = "";
        }
        /// <summary>
        /// Any settings are stored before Reload because BindProperties binds whatever object the
        /// Settings property holds at that moment. Unlike the Connector overload, this one does not
        /// subscribe to Bus.OnDisconnect.
        /// </summary>
        public MSC(string port, Settings settings = null) {

            conn.Connect(port);
            if (settings != null)
            {
                setOptions(settings);
            }
            Reload();
        }

        public MSC(Connector conn, Settings settings = null)
        {
            this.conn = conn;

            // Keeps Connected in step with the connector when the bus reports a disconnect.
            Bus.OnDisconnect += (sender, e) =>
            {
                Connected = this.conn.Connected;
                raiseEvent("Connected");
            };
            if (settings != null)
            {
                setOptions(settings);
            }
            
            Reload();
        }

        public void ChangeMode(Modes.Modality mode)
        {
            Logs.Debug("SENDING MODE {0} ({1})", mode.Key, mode.Code);
            // Only queued. OnModeChanged fires right away, before the bus has sent the command.
            Bus.addCommand(RegisterCommands.CHANGE_STATUS, new ushort[] { mode.Code });
            OnModeChanged?.Invoke(this, new ModeEventArgs { Mode = mode});
        }
        private void ReadInfo()
        {
            byte[] firmware = conn.Read(RegisterMap.FirmwareVersion);
            byte[] hardware = conn.Read(RegisterMap.HardwareVersion);
            byte[] serialNumber = conn.Read(RegisterMap.SerialNumber);

            Firmware = string.Format("{1}.{0}.{3}.{2}", firmware.Cast<Object>().ToArray());
            // The first byte is padded to two digits, so 5 becomes "05".
            Hardware = $"{hardware[0]:00}";
            var sn = $"{BitConverter.ToUInt32(serialNumber, 0)}";
            // Puts an underscore before the last four digits: 12345678 becomes "1234_5678" and
            // 1234 becomes "_1234". WriteSerialNumber removes the underscore again.
            SerialNumber = sn.Length >= 4 ? sn.Insert(sn.Length - 4, "_") : sn;

            Logs.Info("Port {0}", Port);
            Logs.Info("Firmware {0}", Firmware);
            Logs.Info("Hardware {0}", Hardware);
            Logs.Info("Serial Number {0}", SerialNumber);
        }
        private void BindProperties() {
            // Only properties whose declared type derives directly from UpdatableProperty match. A
            // deeper subclass would not be bound.
            foreach (var property in GetType().GetProperties())
            {
                if (property.PropertyType.BaseType.Equals(typeof(UpdatableProperty)))
                {
                    UpdatableProperty tp = (UpdatableProperty)property.GetValue(this, null);
                    Logs.Debug("FOUND UPDATABLE PROPERTY {0}", property.Name);
                    // Registers the model's registers for polling at its channel priority and
                    // hands it the bus, so its setters can queue commands.
                    Bus.addRead(tp.Registers, tp.ChannelPriority);
                    tp.setConn(Bus);
                }
            }
        }
        private void SetDateTime()
        {
            int timestamp = DateTime.Now.DateTimeToEpoch();
            Bus.addCommand(RegisterCommands.SET_TIME, timestamp.EpochToUshort());
            Logs.Info("SET TIMESTAMP {0}", timestamp);
        }
        /// <summary>
        /// Reload(true) is called only by the constructors, so the OnRead handler is added once per
        /// instance. Connect calls Reload(false), which rereads the info and restarts the bus with
        /// the reads it already has.
        /// </summary>
        private void Reload(bool bind = true)
        {
            try
            {
                ReadInfo();
                if (bind)
                {
                    // Clears earlier reads so that binding again does not poll the same registers
                    // twice.
                    Bus.clearRead();
                    Bus.setConn(conn);
                    BindProperties();
                    SetDateTime();
                    Bus.OnRead += (s, e) =>
                    {
                        OnRefreshed?.Invoke(this, null);
                    };
                }
                Bus.Start();
                Ramps.ReadConfig();
            }
            catch (Exception e)
            {
                Logs.Error("[MSC -> Reload()] {0}", e.Message);
                // The port is closed and the exception is rethrown, so a constructor that fails
                // leaves nothing open.
                conn.Disconnect();
                throw;
            }
            
        }
        public void setOptions(Settings settings)
        {
            this.Settings = settings;
        }
        public void Connect()
        {
            // A paused bus keeps its reads, so the port that Pause closed is opened again, the bus
            // is resumed and the last mode is sent again instead of fully reloading.
            if (Bus.Status != TaskStatus.BUS_PAUSED) { 
                
                conn.Connect();
                Reload(false);
            }
            else
            {
                conn.Connect();
                Bus.Resume();
                ChangeMode(Mode.Modality);
            }
            Connected = true;
            raiseEvent("Connected");
        }
        /// <summary>
        /// Spins without any delay until the bus is idle, in error or stopped. It blocks the
        /// calling thread for as long as the bus stays busy.
        /// </summary>
        private void WaitIdle() {
            while (Bus.Status != TaskStatus.BUS_IDLE && Bus.Status != TaskStatus.ERROR && Bus.Status != TaskStatus.BUS_STOPPED) { Logs.Debug("WAITING IDLE...", null); }
        }
        /// <summary>
        /// Stops the bus and then closes the port. waitIdle lets a running cycle finish before the
        /// stop.
        /// </summary>
        public void Close(bool waitIdle = false) {
            Logs.Debug("**** CURRENT MSC BUS STATUS: " + Bus.Status.ToString());
            if (waitIdle) { Logs.Debug("Requesting IDLE...",null); WaitIdle(); };
            Logs.Debug("Closing BUS...", null);
            Bus.Stop();
            Logs.Debug("Disconnecting...", null);
            conn.Disconnect();
            Connected = false;
            raiseEvent("Connected");
        }
        /// <summary>
        /// Same as Close, except that the bus is paused rather than stopped, so Connect later
        /// resumes it instead of reloading.
        /// </summary>
        public void Pause(bool waitIdle = false)
        {
            if (waitIdle) { WaitIdle(); };
            Logs.Debug("Pausing BUS...", null);
            Bus.Pause();
            Logs.Debug("Disconnecting...", null);
            conn.Disconnect();
            Connected = false;
            raiseEvent("Connected");
        }
        /// <summary>
        /// Returns true once the writes are queued, not once the device confirms them. A serial
        /// that does not parse as a uint is caught and gives false.
        /// </summary>
        public bool WriteSerialNumber()
        {
            try
            {
                if (this.SerialNumber.Length > 0)
                {
                    string serial = this.SerialNumber.Replace("_", "");
                    Logs.Debug("**** Scrittura seriale su dispositivo su porta "+this.Port);
                    // For 12345678 (0x00BC614E), msb is 188 (0x00BC) and lsb is 24910 (0x614E).
                    uint valore = Convert.ToUInt32(serial);
                    uint msb = ((valore & 0xFFFF0000) >> 16);
                    string msb1 = Convert.ToString(msb, 16);
                    uint lsb = (valore & 0x0000FFFF);
                    string lsb1 = Convert.ToString(lsb, 16);
                    //Scrivo 0x55AA nel registro di comodo 40110 per sbloccare il salvataggio
                    Bus.addWrite(RegisterMap.Aux2, new ushort[] { Convert.ToUInt16(21930) });
                    Logs.Debug("**** Scrittura 0x55AA su registro 40110 ...");
                    Bus.addWrite(RegisterMap.Aux1, new ushort[] { Convert.ToUInt16(lsb) });
                    Logs.Debug("**** Scrittura parte 1 seriale (LOTTO) su registro 40109  ...");
                    Bus.addWrite(RegisterMap.Aux3, new ushort[] { Convert.ToUInt16(msb) });
                    Logs.Debug("**** Scrittura parte 2 seriale (SERIALE) su registro 40105 ...");
                    //Forzo il salvataggio con il comando 12H (18) nel registro 40108
                    Bus.addWrite(RegisterMap.Cmd, new ushort[] { Convert.ToUInt16(18) });
                    Logs.Debug("Scrittura comando di trasferimento dati 12H (18) su registro 40108 ...");
                    return true;
                }
                else
                {
                    Logs.Debug("*** Numero seriale non trovato : impossibile scriverlo su dispositivo");
                }
            }
            catch (Exception e)
            {
                Logs.Error("[MSC -> WriteSerialNumber] - Serial Number not modified because of the following error");
                Logs.Error(e.Message);
                Logs.Error(e.StackTrace);
            }

            return false;
        }
    }
}
