/*
 * Holds static 16-bit constants for flag handling: two function codes, 1 and 2, and a set of bit
 * masks. Each mask in the first group is a different single bit, from 0x0001 up to 0x2000. Because
 * of that, several masks can be combined with bitwise OR into one ushort word, and each can be
 * tested separately with AND.
 */
using System;

namespace it.dratefen.calibrator.desktop.models.Registers
{
    public class Flags
    {
        //Flags function action:
        public static readonly ushort FUNCTION_OR = 0X0001;
        public static readonly ushort FUNCTION_AND = 0X0002;

        //Flags mask:
        public static readonly ushort MASK_GEN_CJ = 0X0001;
        public static readonly ushort MASK_ALARM = 0X0002;
        public static readonly ushort MASK_DATA_LOGGER_BEEP = 0X0004;
        public static readonly ushort MASK_ACENSION = 0X0008;
        public static readonly ushort MASK_GEN_OVERFLOW_ALARM = 0X0010;
        public static readonly ushort MASK_DATA_LOGGER_STATE = 0X0020;
        public static readonly ushort MASK_MEASURE_PAUSE = 0X0100;
        public static readonly ushort MASK_GENERATION_PAUSE = 0X0200;
        public static readonly ushort MASK_MEAS_CJ = 0x1000;
        public static readonly ushort MASK_DATA_LOGGER_ROTATE_ON_OFF = 0x2000;

        public static readonly ushort MASK_RAMP_ENABLE = 0x0001;
        public static readonly ushort MASK_RAMP_CONTINOUS = 0x0001;
        public static readonly ushort MASK_RAMP_NEXT = 0x0001;
        public static readonly ushort MASK_RAMP_NEXT_CONTINOUS = 0x0001;
    }
}
