using System;
using System.Collections.Generic;
using it.dratefen.calibrator.desktop.models.Registers;
using it.dratefen.types;

namespace it.dratefen.calibrator.desktop.models.Models
{
    public interface IUpdatableProperty
    {
        /// <summary>Takes the values read from the device, keyed by start register.</summary>
        void Update(Dictionary<ushort, byte[]> values);
    }

    /// <summary>
    /// A group of device values kept in sync through a TaskBus. Values are decoded from a block
    /// read at offset, each register low byte first and a 32-bit value low word first; setters
    /// queue their writes on the bus in the same order.
    /// </summary>
    public abstract class UpdatableProperty : ANotifyProperty
    {
        protected TaskBus bus;
        protected ushort offset;

        /// <summary>The registers this property has polled.</summary>
        public List<ModbusRegister> Registers { get; } = new List<ModbusRegister>();
        public ChannelPriority ChannelPriority { get; protected set; }

        protected UpdatableProperty(TaskBus bus = null)
        {
            this.bus = bus;
        }

        public void setConn(TaskBus bus)
        {
            this.bus = bus;
            bus.OnRead += OnRead;
        }

        protected virtual void OnRead(object sender, EventArgs e)
        {
            (this as IUpdatableProperty)?.Update(bus.Map);
        }

        protected int ToShort(ModbusRegister reg, byte[] block)
        {
            return BitConverter.ToUInt16(block, (reg.Register - offset) * 2);
        }

        protected int ToInt(ModbusRegister reg, byte[] block)
        {
            return BitConverter.ToInt32(block, (reg.Register - offset) * 2);
        }

        protected float ToFloat(ModbusRegister reg, byte[] block)
        {
            return BitConverter.ToSingle(block, (reg.Register - offset) * 2);
        }

        /// <summary>
        /// Whether the mask's bits are set in the flags register of the measure block: the main
        /// Flags register when flags is null.
        /// </summary>
        protected bool ToFlag(ushort mask, Dictionary<ushort, byte[]> values, ModbusRegister flags)
        {
            var block = values[RegisterMap.MeasureBlock.Register];
            var at = ((flags ?? RegisterMap.Flags).Register - RegisterMap.MeasureBlock.Register) * 2;
            return (BitConverter.ToUInt16(block, at) & mask) != 0;
        }

        protected void sendShort(ModbusRegister reg, ushort value)
        {
            bus.addWrite(reg, new ushort[] { value });
        }

        protected void sendInt(ModbusRegister reg, int value)
        {
            bus.addWrite(reg, ToWords(BitConverter.GetBytes(value)));
        }

        protected void sendFloat(ModbusRegister reg, float value)
        {
            bus.addWrite(reg, ToWords(BitConverter.GetBytes(value)));
        }

        /// <summary>Queues SET_MAIN_FLAG: function OR sets the mask's bits, AND clears them.</summary>
        protected void sendFlag(ushort function, ushort mask)
        {
            bus.addCommand(RegisterCommands.SET_MAIN_FLAG, new ushort[] { function, mask });
        }

        private static ushort[] ToWords(byte[] bytes)
        {
            return new ushort[] { BitConverter.ToUInt16(bytes, 0), BitConverter.ToUInt16(bytes, 2) };
        }
    }
}
