/*
 * Pairs a command code with its data words. Clone copies the code but shares the same data array
 * with the original.
 */
using System;
using static it.dratefen.calibrator.desktop.models.Models.Ramps;

namespace it.dratefen.calibrator.desktop.models
{
    internal class CommandQueueElement : ICloneable
    {
        public ushort code { get; set; }
        public ushort[] data { get; set; }
        public object Clone()
        {
            return new CommandQueueElement() {
                code = this.code,
                data = this.data
            };
        }
    }
}
