/*
 * Holds the ramp configuration. ReadConfig queues one-shot reads of the four ramp registers on the
 * bus, and Update decodes them when a later bus read puts them in the map. Update ignores every
 * map that lacks Ramp_Points, so ordinary polls leave the last values in place. ReadConfig uses
 * bus directly, so the object needs a bus first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using it.dratefen.calibrator.desktop.models.Registers;

namespace it.dratefen.calibrator.desktop.models.Models
{
    /// <summary>
    /// The ramp configuration, read once on request: its registers lie outside every polled block.
    /// </summary>
    public class Ramps : UpdatableProperty, IUpdatableProperty
    {
        public int Type { get; private set; }
        public int LastPointId { get; private set; }
        public int Flags { get; private set; }
        public int[] Points { get; private set; } = new int[0];

        public Ramps(TaskBus bus = null) : base(bus)
        {
        }

        /// <summary>Queues one read of the ramp registers; Update decodes them once read.</summary>
        public void ReadConfig()
        {
            bus.addReadOnce(RegisterMap.Ramp_Type);
            bus.addReadOnce(RegisterMap.Ramp_LastPointId);
            bus.addReadOnce(RegisterMap.Ramp_Flags);
            bus.addReadOnce(RegisterMap.Ramp_Points);
        }

        public void Update(Dictionary<ushort, byte[]> values)
        {
            // Only Ramp_Points is tested, so the other three entries must be present whenever it
            // is, or the lookups below throw.
            if (!values.ContainsKey(RegisterMap.Ramp_Points.Register)) return;
            Type = BitConverter.ToUInt16(values[RegisterMap.Ramp_Type.Register], 0);
            LastPointId = BitConverter.ToUInt16(values[RegisterMap.Ramp_LastPointId.Register], 0);
            Flags = BitConverter.ToUInt16(values[RegisterMap.Ramp_Flags.Register], 0);
            var points = values[RegisterMap.Ramp_Points.Register];
            // Each point is four bytes, and a remainder under four is dropped. Example: 22 bytes
            // give 5 points.
            Points = Enumerable.Range(0, points.Length / 4).Select(i => BitConverter.ToInt32(points, i * 4)).ToArray();
            raiseEvent();
        }
    }
}
