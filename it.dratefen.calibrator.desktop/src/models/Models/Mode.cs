using System.Collections.Generic;
using System.Linq;
using it.dratefen.calibrator.desktop.models.Modes;
using it.dratefen.calibrator.desktop.models.Registers;

namespace it.dratefen.calibrator.desktop.models.Models
{
    /// <summary>
    /// The device's mode: the Modalities entry whose Code is in the Status register, OFF when none
    /// matches.
    /// </summary>
    public class Mode : UpdatableProperty, IUpdatableProperty
    {
        public Modality Modality { get; private set; } = Modalities.OFF;

        public Mode(TaskBus bus = null) : base(bus)
        {
            offset = RegisterMap.MeasureBlock.Register;
        }

        public void Update(Dictionary<ushort, byte[]> values)
        {
            int code = ToShort(RegisterMap.Status, values[RegisterMap.MeasureBlock.Register]);
            Modality = Modalities.List.FirstOrDefault(item => item.Code == code) ?? Modalities.OFF;
            raiseEvent(nameof(Modality));
        }
    }
}
