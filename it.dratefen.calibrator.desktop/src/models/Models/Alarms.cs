/*
 * Alarms model on the UpdatableProperty base, taking an optional TaskBus; its Update accepts byte
 * arrays keyed by ushort and changes nothing.
 */
using System.Collections.Generic;
using it.dratefen.calibrator.desktop.models.Registers;
using it.dratefen.log;

namespace it.dratefen.calibrator.desktop.models.Models
{
    class Alarms : UpdatableProperty, IUpdatableProperty
    {
        public Alarms(TaskBus bus = null) : base(bus)
        {
            
        }

        public void Update(Dictionary<ushort, byte[]> values)
        {
            
        }
    }
}
