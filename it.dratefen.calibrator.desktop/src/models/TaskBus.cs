/*
 * Drives a Connector from one background task that repeats a fixed cycle: send queued commands,
 * then queued register writes, then read the queued registers into map, then report idle and
 * sleep. Callers fill the queues through the add methods and get results through Map and the five
 * events. The queues and map are shared between those callers and the worker. conn must be set
 * before Start, because the loop reads conn.Connected outside any try. Status changes go through
 * ChangeStatus, whose rules keep ERROR, pause and stop from being overwritten; Start, Stop, Pause
 * and Resume assign status directly instead.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using it.dratefen.calibrator.desktop.models.Registers;
using it.dratefen.helpers;
using it.dratefen.log;

namespace it.dratefen.calibrator.desktop.models
{
    /// <summary>
    /// The class that manages the MODBUS operations.
    /// </summary>
    public class TaskBus : Models.ANotifyProperty
    {
        /// <summary>
        /// Pause in ms, applied only after a cycle that finished without throwing; a failed cycle,
        /// a pause or a disconnect loops back without waiting.
        /// </summary>
        const int INTERVAL = 250;
        /// <summary>
        /// Last bytes read for each register address. Map returns HelperList.CloneDictionary of
        /// this field rather than the field itself.
        /// </summary>
        private Dictionary<ushort, byte[]> map = new Dictionary<ushort, byte[]>();

        /// <summary>
        /// Registers read on every pass, each with the channel it was queued under. runRead reads
        /// every key whatever its channel.
        /// </summary>
        private Dictionary<ModbusRegister, int> ReadQueue = new Dictionary<ModbusRegister, int>();
        private List<ModbusRegister> ReadOnceQueue = new List<ModbusRegister>();
        private List<CommandQueueElement> CommandQueue = new List<CommandQueueElement>();
        /// <summary>
        /// Holds at most one pending write per register, compared as dictionary keys. A register
        /// that is already queued keeps its first data until that data is sent.
        /// </summary>
        private Dictionary<ModbusRegister, ushort[]> WriteQueue = new Dictionary<ModbusRegister, ushort[]>();

        public Dictionary<ushort, byte[]> Map => HelperList.CloneDictionary<ushort, byte[]>(this.map);

        /// <summary>
        /// Starts true, so callers see the bus as busy before the first cycle. After that, setBusy
        /// makes it true only while commands or writes are queued.
        /// </summary>
        public bool Busy { get; private set; } = true;

        public event EventHandler OnRead;
        public event EventHandler OnCommand;
        public event EventHandler OnChangeStatus;
        public event EventHandler OnWrite;
        public event EventHandler OnDisconnect;

        private enum RULES
        {
            MIN, MAX, AND, OR, XOR
        }

        /// <summary>
        /// Channel passed to runRead; it advances 0 → 1 → 2 → 0 at the end of each cycle.
        /// </summary>
        private int chn;
        /// <summary>
        /// False from Start until a read pass over a non-empty ReadQueue completes; while it is
        /// false, IsChannel lets every channel through.
        /// </summary>
        private bool boot;
        private Task task;
        private Connector conn;
        private TaskStatus status;

        public TaskStatus Status
        {
            get => this.status;
            set { ChangeStatus(value); }
        }

        public TaskBus(Connector conn = null)
        {
            setConn(conn);
        }
        public void setConn(Connector conn)
        {
           this.conn = conn;
        }
        public void addCommand(ushort command, ushort[] data)
        {
            this.CommandQueue.Add(new CommandQueueElement() { code = command, data = data });
        }
        /// <summary>
        /// A register that is already queued keeps the channel it was first added with.
        /// </summary>
        public void addRead(ModbusRegister reg, int channel = 0)
        {
            if (!ReadQueue.ContainsKey(reg))
            {
                this.ReadQueue.Add(reg, channel);
            }
        }
        public void addWrite(ModbusRegister reg, ushort[] data, int channel = 0)
        {
            // Runs at most once, because the Add makes the key present; a second call for a queued
            // register changes nothing.
            while (!this.WriteQueue.ContainsKey(reg))
            {
                this.WriteQueue.Add(reg, data);
                Logs.Debug("ADDED WRITING INSTRUCTION ON REGISTER {0} ({1}) TO QUEUE - WITH DATA: {2}", reg.Register, (reg.Register + 40000), string.Join(",", data));
            }
        }
        /// <summary>
        /// Returns false when reg is already waiting for its one-off read.
        /// </summary>
        public bool addReadOnce(ModbusRegister reg)
        {
            bool ret = false;
            if (!this.ReadOnceQueue.Contains(reg))
            {
                this.ReadOnceQueue.Add(reg);
                ret = true;
            }
            return ret;
        }
        public void addRead(List<ModbusRegister> regs, int channel = 0)
        {
            foreach (ModbusRegister s in regs)
            {
                Logs.Debug("FOUND REGISTER {0}", s.Register);
                // Dictionary.Add throws ArgumentException for a register already in ReadQueue;
                // registers earlier in the list stay added.
                this.ReadQueue.Add(s, channel);
            }
        }

        public void clearRead()
        {
            this.ReadQueue.Clear();
        }

        private void ChangeStatus(TaskStatus status)
        {
            // Once in ERROR, an idle update is ignored so the error stays visible across later
            // cycles. A pause stays until Resume and a stop until the worker leaves its loop. Any
            // other status replaces it.
            if (!((this.status == TaskStatus.ERROR) && (status == TaskStatus.BUS_IDLE))
                && this.status != TaskStatus.BUS_PAUSED
                && !(this.status == TaskStatus.BUS_STOPPED && status != TaskStatus.BUS_STARTING))
            {
                this.status = status;
                // Raised on every accepted call, even when the value is unchanged, such as
                // BUS_IDLE after BUS_IDLE on each cycle.
                this.OnChangeStatus?.Invoke(this, null);
                this.raiseEvent(nameof(Status));

            }
        }

        /// <summary>
        /// Check if the channel can be read or written.
        /// </summary>
        /// <param name="channel">The wanted channel ID.</param>
        /// <param name="regChan">The register channel ID</param>
        /// <returns>True if the register can be accessed, false otherwise.</returns>
        private bool IsChannel(int channel, int regChan)
        {
            // Before boot, every channel passes. After boot, channel-0 registers always pass and
            // others pass only on a matching channel, while any pending write or command opens all
            // channels. Example: boot set, channel 1, regChan 2, empty queues → false.
            return !boot || regChan == 0 || channel == regChan || this.WriteQueue.Count > 0 || this.CommandQueue.Count > 0;
        }

        /// <summary>
        /// Read task from queue
        /// </summary>
        private void runRead(int channel = 0)
        {
            try
            {
                if (this.ReadQueue.Count > 0)
                {
                    this.ChangeStatus(TaskStatus.BUS_READING);
                    Logs.Debug("READING {0} FROM CHANNEL {1}...", ReadQueue.Count(), channel);
                    // Snapshots taken before reading, so reads queued meanwhile wait for the next
                    // pass. The one-off reads leave the list only after every read succeeded, so a
                    // failure keeps them for the next pass.
                    var onceQueue = HelperList.CloneList(this.ReadOnceQueue);
                    foreach (ModbusRegister reg in HelperList.CloneDictionary(this.ReadQueue).Keys)
                    {
                        AddToMap(reg);
                    }

                    foreach (ModbusRegister reg in onceQueue)
                    {
                        AddToMap(reg);
                    }
                    // Removing by count works because addReadOnce appends, so entries added during
                    // the pass sit after the snapshot and stay queued.
                    this.ReadOnceQueue.RemoveRange(0, onceQueue.Count);
                    this.boot = true;
                }
            }
            catch (Exception ex)
            {
                Logs.Error("ERROR READING: {0}", ex.Message);
                this.ChangeStatus(TaskStatus.ERROR);
            }
            finally
            {
                // Fires after every pass, including when nothing was read or a read failed, so
                // this event alone does not signal success.
                this.OnRead?.Invoke(this, null);
            }
        }

        /// <summary>
        /// conn.Read runs before the map is touched, so if it throws, the old bytes stay and the
        /// exception goes to runRead's catch.
        /// </summary>
        private void AddToMap(ModbusRegister reg)
        {
            if (this.map.ContainsKey(reg.Register))
            {
                this.map[reg.Register] = conn.Read(reg);
            }
            else
            {
                this.map.Add(reg.Register, conn.Read(reg));
            }
        }

        private void runCommand()
        {
            try
            {
                if (this.CommandQueue.Count > 0)
                {
                    this.ChangeStatus(TaskStatus.BUS_COMMAND);
                    // Iterates a snapshot. Its commands leave the queue only after all went out,
                    // so after a failure the whole list is sent again next cycle, including
                    // commands already sent; commands queued meanwhile wait for the next cycle.
                    List<CommandQueueElement> clone = HelperList.CloneList(this.CommandQueue);
                    Logs.Debug("SENDING {0} COMMANDS...", clone.Count);
                    foreach (it.dratefen.calibrator.desktop.models.CommandQueueElement command in clone)
                    {
                        this.sendCommand(command.code, command.data);
                        Logs.Debug("COMMAND {0} SENT WITH {1} ARGUMENT(S): {2}", command.code, command.data.Length, string.Join(";", command.data));
                    }
                    this.CommandQueue.RemoveRange(0, clone.Count);
                }
            }
            catch (Exception ex)
            {
                Logs.Error("ERROR COMMAND: {0}", ex.Message);
                this.ChangeStatus(TaskStatus.ERROR);
            }
            finally
            {
                // Fires only when commands remain, which happens after a failure or when new
                // commands arrived during sending.
                if (this.CommandQueue.Count > 0)
                {
                    this.OnCommand?.Invoke(this, null);
                }
            }
        }

        private void runWrite()
        {
            try
            {
                if (this.WriteQueue.Count > 0)
                {
                    this.ChangeStatus(TaskStatus.BUS_WRITING);
                    // Same pattern as commands: after a failure every queued write is repeated
                    // next cycle; writes queued meanwhile wait for the next cycle, in their order.
                    Dictionary<ModbusRegister, ushort[]> clone = HelperList.CloneDictionary(this.WriteQueue);
                    Logs.Debug("SENDING {0} WRITES...", clone.Count);
                    foreach (ModbusRegister ob in clone.Keys)
                    {
                        this.conn.Write(ob, clone[ob]);
                    }
                    // Rebuilds the queue without the sent registers instead of clearing it, so
                    // writes for other registers added during sending survive.
                    this.WriteQueue = this.WriteQueue.Where(w => !clone.ContainsKey(w.Key)).ToDictionary(w => w.Key, w => w.Value);
                }
            }
            catch (Exception ex)
            {
                Logs.Error("ERROR WRITE: {0}", ex.Message);
                this.ChangeStatus(TaskStatus.ERROR);
            }
            finally
            {
                if (this.WriteQueue.Count > 0)
                {
                    this.OnWrite?.Invoke(this, null);
                }
            }
        }

        /// <summary>
        /// Start the thread
        /// </summary>
        public void Start()
        {
            // A second Start while a worker exists does nothing; only Stop clears task.
            if (this.task != null)
            {
                return;
            }
            // Each start opens all channels again until the first read pass completes, and
            // leaves a stop that had to abort the worker.
            boot = false;
            // Assigned directly, so no OnChangeStatus fires and this overrides a paused or error
            // status.
            this.status = TaskStatus.BUS_STARTING;
            this.cancel_task = new CancellationTokenSource();
            this.task = Task.Factory.StartNew(new Action(taskEntry), this.cancel_task.Token);
        }

        public void Stop()
        {
            if (this.task != null)
            {
                // Assigned directly, so the loop sees it on its next check even when ChangeStatus
                // would refuse the change.
                this.status = TaskStatus.BUS_STOPPED;
                try
                {
                    // Waits up to 1 s for the loop to end. On timeout, Cancel runs taskEntry's
                    // registration, which aborts the worker thread.
                    if (!this.task.Wait(1000, this.cancel_task.Token))
                    {
                        this.cancel_task.Cancel(true);
                    }
                }
                catch (Exception)
                {
                    // If the worker faulted, Wait throws; the exception is only written to the
                    // console and task is still cleared, so Start can run again.
                    Console.WriteLine("\nException thrown\n");
                }
                this.task = null;
            }
        }

        public void Pause()
        {
            if (task != null)
            {
                // The worker keeps looping but skips cycles. ChangeStatus refuses every change
                // while paused, so only Resume or Stop end the pause.
                this.status = TaskStatus.BUS_PAUSED;
            }
        }

        public void Resume()
        {
            if (task != null)
            {
                // Assigned directly, so it also replaces ERROR, and cycles resume on the next loop
                // pass.
                this.status = TaskStatus.BUS_IDLE;
            }
        }

        private CancellationTokenSource cancel_task { get; set; }

        /// <summary>
        /// Writes the arguments to Aux1..Aux3 first and the command word last, with 50 ms in
        /// between. A fourth element goes with the third as one two-word write, the later index
        /// first, and further elements are ignored. Example, data {1,2,3,4}: Aux1=1, Aux2=2,
        /// Aux3={4,3}, then the command register gets command.
        /// </summary>
        private void sendCommand(ushort command, ushort[] data, ModbusRegister reg = null)
        {
            if (reg == null)
            {
                reg = RegisterMap.Cmd;
            }
            if (data.Length >= 1)
                this.conn.Write(RegisterMap.Aux1, new ushort[] { data[0] });
            if (data.Length >= 2)
                this.conn.Write(RegisterMap.Aux2, new ushort[] { data[1] });
            if (data.Length >= 3)
                this.conn.Write(RegisterMap.Aux3, data.Length >= 4 ? new ushort[] { data[3], data[2] } : new ushort[] { data[2] });
            Thread.Sleep(50);
            this.conn.Write(reg, new ushort[] { command });
        }


        private void taskRun()
        {
            // Exits only when Stop sets BUS_STOPPED. OnDisconnect fires on every loop pass while
            // the connection is down, not once.
            while (this.status != TaskStatus.BUS_STOPPED)
            {
                if (this.conn.Connected && this.status != TaskStatus.BUS_PAUSED)
                {
                    try
                    {
                        this.Run();
                        Thread.Sleep(INTERVAL);
                    }
                    catch (Exception ex)
                    {
                        Logs.Error("ERROR MAIN TASK: {0}", ex.Message);
                        this.ChangeStatus(TaskStatus.ERROR);
                    }
                }
                else
                {
                    if (!this.conn.Connected)
                        this.OnDisconnect?.Invoke(this, null);
                }
            }
            if (this.status != TaskStatus.BUS_STOPPED)
            {
                throw new Exception("TASK STOP ERROR");
            }
            // ChangeStatus allows STOPPED → STARTING, so after a clean stop the status reads
            // BUS_STARTING and OnChangeStatus fires.
            this.ChangeStatus(TaskStatus.BUS_STARTING);
        }

        private double Run()
        {
            ChronoTrace chrono = Logs.TraceChrono();
            this.setBusy();
            // Commands run before writes and both run before reads, so a value written in this
            // cycle is read back in the same cycle.
            this.runCommand();
            this.runWrite();
            this.runRead(chn);
            // An ERROR from this cycle survives this call, but the next cycle's BUS_COMMAND,
            // BUS_WRITING or BUS_READING replaces it.
            this.ChangeStatus(TaskStatus.BUS_IDLE);
            this.setBusy();
            chn++;
            if (chn > 2)
                chn = 0;
            Logs.Debug("ROUNDTRIP {0}ms", chrono.Ellapsed);
            return chrono.Ellapsed;
        }

        /// <summary>
        /// Called before and after each cycle, so the second call shows whether work is left after
        /// a failure or new arrivals; raiseEvent runs even when Busy is unchanged.
        /// </summary>
        private void setBusy()
        {
            this.Busy = this.CommandQueue.Count + this.WriteQueue.Count > 0;
            Logs.Debug("INFO: {0} COMMAND(S) AND {1} WRITE(S) IN QUEUE", CommandQueue.Count, WriteQueue.Count);
            raiseEvent(nameof(Busy));
        }

        private void taskEntry()
        {
            try
            {
                // Thread.CurrentThread is evaluated here on the worker, so the callback aborts the
                // worker even when Cancel is called from Stop's thread.
                CancellationTokenRegistration registration = this.cancel_task.Token.Register(Thread.CurrentThread.Abort);
                try
                {
                    this.taskRun();
                }
                finally
                {
                    // Disposing after the loop ends keeps a later Cancel from aborting the thread
                    // once it has left this worker.
                    registration.Dispose();
                }
            }
            catch (ThreadAbortException)
            {
                Logs.Info("TASK STOPPED", null);
            }
        }
    }
}
