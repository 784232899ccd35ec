/*
 * Turns the measure block that the bus reads into seventeen float readings, then raises one change
 * notification. The constructor adds MeasureBlock to Registers and sets offset to the block's
 * first register. ToFloat then finds each reading at (register − offset)·2 bytes into the block.
 * Update runs on each bus read once setConn has subscribed OnRead. It reads every field from the
 * same byte array, so all readings come from one poll.
 */
using System.Collections.Generic;
using it.dratefen.calibrator.desktop.models.Registers;

namespace it.dratefen.calibrator.desktop.models.Models
{
    /// <summary>
    /// The readings of the measure block. It is the one property that polls that block; Settings,
    /// Status and Mode decode the same block from the bus's map.
    /// </summary>
    public class Measures : UpdatableProperty, IUpdatableProperty
    {
        public float Current { get; private set; }
        public float Voltage { get; private set; }
        public float LoadCell { get; private set; }
        public float TcMV { get; private set; }
        public float Tc_CJ { get; private set; }
        public float TC { get; private set; }
        public float CJ { get; private set; }
        public float NTCmV { get; private set; }
        public float NTC { get; private set; }
        public float Rtd { get; private set; }
        public float RtdOhm { get; private set; }
        public float Min { get; private set; }
        public float Max { get; private set; }
        public float ValueIstantFiltred { get; private set; }
        public float Period { get; private set; }
        public float Frequency { get; private set; }
        public float AVG { get; private set; }

        public Measures(TaskBus bus = null) : base(bus)
        {
            Registers.Add(RegisterMap.MeasureBlock);
            // Example: a register four past the block start is read from bytes 8 to 11 of the
            // block.
            offset = RegisterMap.MeasureBlock.Register;
        }

        public void Update(Dictionary<ushort, byte[]> values)
        {
            // A map without the measure block entry makes this lookup throw KeyNotFoundException
            // before any field changes.
            var block = values[RegisterMap.MeasureBlock.Register];
            Current = ToFloat(RegisterMap.Current, block);
            Voltage = ToFloat(RegisterMap.Voltage, block);
            LoadCell = ToFloat(RegisterMap.LoadCell, block);
            TcMV = ToFloat(RegisterMap.TcMV, block);
            Tc_CJ = ToFloat(RegisterMap.Tc_CJ, block);
            TC = ToFloat(RegisterMap.TC, block);
            CJ = ToFloat(RegisterMap.CJ, block);
            NTCmV = ToFloat(RegisterMap.NTCmV, block);
            NTC = ToFloat(RegisterMap.NTC, block);
            Rtd = ToFloat(RegisterMap.Rtd, block);
            RtdOhm = ToFloat(RegisterMap.RtdOhm, block);
            Min = ToFloat(RegisterMap.Min, block);
            Max = ToFloat(RegisterMap.Max, block);
            ValueIstantFiltred = ToFloat(RegisterMap.ValueIstantFiltred, block);
            Period = ToFloat(RegisterMap.Period, block);
            Frequency = ToFloat(RegisterMap.Frequency, block);
            AVG = ToFloat(RegisterMap.AVG, block);
            // The notification comes only after all seventeen fields are set, so a handler never
            // sees readings from two different polls.
            raiseEvent();
        }
    }
}
