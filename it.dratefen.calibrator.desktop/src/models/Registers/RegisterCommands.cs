/*
 * Lists command codes as static readonly ushort values numbered 1 through 10, with no gaps and no
 * repeats, so each code stands for exactly one command.
 */
namespace it.dratefen.calibrator.desktop.models.Registers
{
    public class RegisterCommands
    {
        public static readonly ushort CHANGE_STATUS = 0X0001;
        public static readonly ushort SET_MAIN_FLAG = 0X0002;
        public static readonly ushort DATALOGGER = 0x0003;
        public static readonly ushort SET_TIME = 0x0004;
        public static readonly ushort CLEAR_MIN_MAX_AVG = 0x0005;
        public static readonly ushort RESET_AUTO_POWER_OFF = 0x0006;
        public static readonly ushort SET_AUTO_POWER_OFF = 0x0007;
        public static readonly ushort SET_TRIGGER_LEVEL = 0x0008;
        public static readonly ushort PULSE = 0x0009;
        public static readonly ushort PAUSE_GENERATION_AVG = 0x000A;

    }
}
