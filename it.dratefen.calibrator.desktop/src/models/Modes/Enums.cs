/*
 * Enumerations for the operating mode, the screen that shows a mode, and the sensor category.
 */
namespace it.dratefen.calibrator.desktop.models.Modes
{
    public enum MODE { OFF, GENERATION, MISURE }

    /// <summary>The screen that shows a mode.</summary>
    public enum UI { OFF, MEAS, MEAS_FREQ, MEAS_PULSE, GEN, GEN_FREQ, GEN_PULSE }

    public enum CATEGORY { CurrentVoltage, Termocouple, Rtd, LoadCell, Frequency, Pulse, Others }
}
