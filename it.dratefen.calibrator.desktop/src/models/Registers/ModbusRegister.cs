/*
 * Describes one register entry: its address, the .NET type of the value it holds, a length and a
 * temperature marker. Setting MeasureType recomputes Length from the type through TypeToLen.
 * Setting Length directly overrides that value, so whichever of the two is assigned last wins.
 * Clone depends on this order to copy an explicit Length unchanged.
 */
using System;

namespace it.dratefen.calibrator.desktop.models.Registers
{
    public class ModbusRegister : ICloneable
    {
        public ushort Register { get; set; }
        public Type MeasureType
        {
            // Returns the stored type; the setter is the only place where the type changes the
            // length.
            get => this.type;
            set
            {
                this.type = value;
                this.len = TypeToLen();
            }
        }
        /// <summary>
        /// Writes the same backing field that the MeasureType setter fills, so an explicit length
        /// here replaces the computed one.
        /// </summary>
        public ushort Length { get => this.len; set => this.len = value; }
        private ushort len;
        private Type type;
        public bool IsTemperature { get; set; }

        public object Clone()
        {
            // MeasureType is assigned before Length, so the copied Length overwrites the value
            // TypeToLen has just computed. Swapping these two initializers would make the clone's
            // length follow its type instead of the source's stored length.
            return new ModbusRegister()
            {
                IsTemperature = this.IsTemperature,
                MeasureType = this.MeasureType,
                Length = this.Length,
                Register = this.Register
            };
        }

        /// <summary>
        /// Maps the current type to a length. It returns 2 for float, long and int, and 1 for short
        /// and ushort. Any other type, including a null MeasureType, falls through to 1.
        /// </summary>
        private ushort TypeToLen()
        {
            if (MeasureType == typeof(float))
                return 2;
            if (MeasureType == typeof(long))
                return 2;
            if (MeasureType == typeof(int))
                return 2;
            if (MeasureType == typeof(short))
                return 1;
            if (MeasureType == typeof(ushort))
                return 1;
            return 1;
        }
    }
}
