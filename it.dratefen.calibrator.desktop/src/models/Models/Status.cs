/*
 * Reads the status word, the error flags and the battery level from the measure block on every
 * update. It sets offset to the block start but adds nothing to Registers; Measures is the
 * property that registers this block.
 */
using System.Collections.Generic;
using it.dratefen.calibrator.desktop.models.Registers;

namespace it.dratefen.calibrator.desktop.models.Models
{
    /// <summary>
    /// The device's status word, error flags and battery level, from the measure block.
    /// </summary>
    public class Status : UpdatableProperty, IUpdatableProperty
    {
        public int Value { get; private set; }
        public int ErrorFlags { get; private set; }
        public float BatteryLevel { get; private set; }

        public Status(TaskBus bus = null) : base(bus)
        {
            offset = RegisterMap.MeasureBlock.Register;
        }

        public void Update(Dictionary<ushort, byte[]> values)
        {
            var block = values[RegisterMap.MeasureBlock.Register];
            Value = ToShort(RegisterMap.Status, block);
            ErrorFlags = ToShort(RegisterMap.ErrorFlags, block);
            BatteryLevel = ToFloat(RegisterMap.BatteryLevel, block);
            raiseEvent();
        }
    }
}
