/*
 * String keys naming each selectable calibration mode, grouped as current and voltage,
 * thermocouples, RTDs by sensor and wiring, load cell, frequency, pulse train and cold junction.
 * Their values equal the Key strings written literally in Modalities.List, so changing a value
 * here without changing the matching literal there breaks any comparison between them.
 */
namespace it.dratefen.calibrator.desktop.models.Modes
{
    public class Calibrations
    {
		public const string OFF = "ModeOFF";

		/// <summary>
		/// The four 420 variants here, like the pulse POS/NEG pair and COLD_JUNCTION, have no entry
		/// in Modalities.List.
		/// </summary>
		public const string GEN_PASSIVE_CURRENT = "GenerationPassiveCurrent";
		public const string GEN_ACTIVE_CURRENT = "GenerationActiveCurrent";
		public const string GEN_PASSIVE_CURRENT_420 = "GenerationPassiveCurrent420";
		public const string GEN_ACTIVE_CURRENT_420 = "GenerationActiveCurrent420";

		public const string MEAS_PASSIVE_CURRENT = "MeasurePassiveCurrent";
		public const string MEAS_ACTIVE_CURRENT = "MeasureActiveCurrent";
		public const string MEAS_PASSIVE_CURRENT_420 = "MeasurePassiveCurrent420";
		public const string MEAS_ACTIVE_CURRENT_420 = "MeasureActiveCurrent420";


		public const string HI_VOLTAGE = "VoltageHi";
		public const string LOW_VOLTAGE = "VoltageLow";

		public const string THERMOCOUPLE_J = "ThermocoupleJ";
		public const string THERMOCOUPLE_K = "ThermocoupleK";
		public const string THERMOCOUPLE_T = "ThermocoupleT";
		public const string THERMOCOUPLE_E = "ThermocoupleE";
		public const string THERMOCOUPLE_L = "ThermocoupleL";
		public const string THERMOCOUPLE_N = "ThermocoupleN";
		public const string THERMOCOUPLE_R = "ThermocoupleR";
		public const string THERMOCOUPLE_S = "ThermocoupleS";
		public const string THERMOCOUPLE_B = "ThermocoupleB";

		/// <summary>
		/// Each sensor has three wirings. Modalities.List gives measurement all three but
		/// generation only the 2-wire ones.
		/// </summary>
		public const string PT100_2W = "Pt100_2W";
		public const string PT100_3W = "Pt100_3W";
		public const string PT100_4W = "Pt100_4W";
		public const string PT500_2W = "Pt500_2W";
		public const string PT500_3W = "Pt500_3W";
		public const string PT500_4W = "Pt500_4W";
		public const string PT1000_2W = "Pt1000_2W";
		public const string PT1000_3W = "Pt1000_3W";
		public const string PT1000_4W = "Pt1000_4W";
		public const string CU50_2W = "Cu50_2W";
		public const string CU50_3W = "Cu50_3W";
		public const string CU50_4W = "Cu50_4W";
		public const string CU100_2W = "Cu100_2W";
		public const string CU100_3W = "Cu100_3W";
		public const string CU100_4W = "Cu100_4W";
		public const string NI100_2W = "Ni100_2W";
		public const string NI100_3W = "Ni100_3W";
		public const string NI100_4W = "Ni100_4W";
		public const string NI120_2W = "Ni120_2W";
		public const string NI120_3W = "Ni120_3W";
		public const string NI120_4W = "Ni120_4W";

		public const string LOAD_CELL = "LoadCell";

		public const string FREQUENCY = "Frequency";

		/// <summary>
		/// PulseTrain is the only pulse key that appears in Modalities.List, once per direction.
		/// </summary>
		public const string PULSE_TRAIN = "PulseTrain";
		public const string PULSE_TRAIN_POS = "PulseTrainPos";
		public const string PULSE_TRAIN_NEG = "PulseTrainNeg";

		public const string COLD_JUNCTION = "ColdJunction";
	}
}
