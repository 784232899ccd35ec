/*
 * Defines, as static fields, the calibrator's Modbus register addresses. Block entries give a
 * start and a Length and are meant for bulk reads. Single entries give a start address and the
 * .NET type used to decode the value. Static readonly initializers run in textual order, so each
 * ushort constant has to be declared above the block that reads it; declared below, the block
 * would see 0. Nothing is computed at run time: every address is a literal or a copy of one of the
 * constants. Which block returns an entry follows only from whether its address falls inside that
 * block's span.
 */
using System;
using it.dratefen.types;

namespace it.dratefen.calibrator.desktop.models.Registers
{
    /// <summary>
    /// Static Modbus address map for the calibrator. Each Register is a start address. Float
    /// entries sit two addresses apart, one 32-bit value over two 16-bit registers, and Int16
    /// entries sit one apart. A block spans Register to Register + Length - 1.
    /// </summary>
    public class RegisterMap
    {
        /// <summary>
        /// Covers 107..143, from Flags to PowerOffTime, which lies wholly inside the measure block.
        /// </summary>
        public static readonly ushort OPT_START_REG = 107;
        /// <summary>
        /// With PowerOffTime at 143 being Int16, one register, the span ends exactly on it: 107 +
        /// 37 - 1 = 143. Adding an entry at 144 would need a length of 38.
        /// </summary>
        public static readonly ushort OPT_REG_LEN = 37;

        /// <summary>
        /// Covers 101..197, from Status at 101 through DataLoggerRecordLenght at 195.
        /// </summary>
        public static readonly ushort MEAS_START_REG = 101;
        /// <summary>
        /// The end is derived, not stored: 101 + 97 - 1 = 197. Moving MEAS_START_REG without
        /// changing the length shifts the whole span.
        /// </summary>
        public static readonly ushort MEAS_REG_LENGTH = 97;

        /// <summary>
        /// Covers 201..266. The last float, GenPulseLow at 265, takes 265 and 266, so a shorter
        /// length would cut it off.
        /// </summary>
        public static readonly ushort GEN_START_REG = 201;
        /// <summary>
        /// Length counts 16-bit registers from the start, not an end address: 201 + 66 - 1 = 266.
        /// </summary>
        public static readonly ushort GEN_REG_LENGTH = 66;

        /// <summary>
        /// Same start and length as MEAS_START_REG and MEAS_REG_LENGTH, so RampBlock and
        /// MeasureBlock describe the same span.
        /// </summary>
        public static readonly ushort RAMP_START_REG = 101;
        /// <summary>
        /// These are separate literals, not references to the measure constants. Editing
        /// MEAS_START_REG or MEAS_REG_LENGTH leaves RampBlock and Optmz3 where they were, so each
        /// pair has to be changed on its own.
        /// </summary>
        public static readonly ushort RAMP_REG_LENGTH = 97;
        /// <summary>
        /// Like the address constants, it is a static readonly ushort, fixed when the type
        /// initializes and not reassignable afterwards.
        /// </summary>
        public static readonly ushort POOLTIME = 200;

        /// <summary>
        /// A generation mode code is the code of its measure counterpart plus this offset, and the
        /// offset itself is the OFF code. For example, MeasurePassiveCurrent 1 becomes
        /// GenerationPassiveCurrent 101.
        /// </summary>
        public static readonly ushort GENERATION_CODE_OFF = 100;

        /// <summary>
        /// Optmz1, Optmz2 and Optmz3 carry the same start and length as MeasureBlock,
        /// GenerationBlock and RampBlock, in that order.
        /// </summary>
        public static readonly ModbusRegister Optmz1 = new ModbusRegister()
        {
            Register = MEAS_START_REG,
            Length = MEAS_REG_LENGTH
        };

        /// <summary>
        /// Each block is its own object even when its span matches another. Optmz2 and
        /// GenerationBlock are therefore not the same reference, although their fields are equal.
        /// </summary>
        public static readonly ModbusRegister Optmz2 = new ModbusRegister()
        {
            Register = GEN_START_REG,
            Length = GEN_REG_LENGTH
        };

        /// <summary>
        /// Because the RAMP constants equal the measure ones, Optmz3 also spans 101..197, the same
        /// as Optmz1.
        /// </summary>
        public static readonly ModbusRegister Optmz3 = new ModbusRegister()
        {
            Register = RAMP_START_REG,
            Length = RAMP_REG_LENGTH
        };

        /// <summary>
        /// Offsets inside a read of this block are address minus 201. A float at address a is
        /// decoded from a and a + 1, so GenCurrent at 211 comes from offsets 10 and 11.
        /// </summary>
        public static readonly ModbusRegister GenerationBlock = new ModbusRegister()
        {
            Register = GEN_START_REG,
            Length = GEN_REG_LENGTH
        };

        /// <summary>
        /// Offsets inside a read of this block are address minus 101. Current at 111 sits at offset
        /// 10, the same offset GenCurrent has in GenerationBlock.
        /// </summary>
        public static readonly ModbusRegister MeasureBlock = new ModbusRegister()
        {
            Register = MEAS_START_REG,
            Length = MEAS_REG_LENGTH
        };

        /// <summary>
        /// Built from the RAMP constants, which hold the measure values, so a read of this block
        /// returns the same 97 registers as MeasureBlock.
        /// </summary>
        public static readonly ModbusRegister RampBlock = new ModbusRegister()
        {
            Register = RAMP_START_REG,
            Length = RAMP_REG_LENGTH
        };

        /// <summary>
        /// The span 107..143 is a subrange of MeasureBlock's 101..197, starting at offset 107 - 101
        /// = 6 within it. Every options entry is therefore also returned by a MeasureBlock read.
        /// </summary>
        public static readonly ModbusRegister OptionsBlock = new ModbusRegister()
        {
            Register = OPT_START_REG,
            Length = OPT_REG_LEN
        };

        /// <summary>
        /// The identification registers at 1..11 lie below every block defined here, so no block
        /// covers them.
        /// </summary>
        public static readonly ModbusRegister MachineId = new ModbusRegister()
        {
            Register = 1, MeasureType = typeof(ushort)
        };

        /// <summary>
        /// It follows MachineId at 1. The next entry, HardwareVersion, is at 10, and no entry is
        /// defined between them.
        /// </summary>
        public static readonly ModbusRegister FirmwareVersion = new ModbusRegister()
        {
            Register = 2, MeasureType = typeof(Int64)
        };

        public static readonly ModbusRegister HardwareVersion = new ModbusRegister()
        {
            Register = 10, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// A 32-bit value over two 16-bit registers, so it takes 11 and 12. It is the last of the
        /// identification entries.
        /// </summary>
        public static readonly ModbusRegister SerialNumber = new ModbusRegister()
        {
            Register = 11, MeasureType = typeof(Int32)
        };

        /// <summary>
        /// This is offset 0 of MeasureBlock. Single entries like this one set no Length; among
        /// non-block entries only Ramp_Points sets one.
        /// </summary>
        public static readonly ModbusRegister Status = new ModbusRegister()
        {
            Register = 101, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// Status at 101 and ErrorFlags at 103 are Int16 but sit two apart, so 102 and 104 have no
        /// entry.
        /// </summary>
        public static readonly ModbusRegister ErrorFlags = new ModbusRegister()
        {
            Register = 103, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// As a float it takes 105 and 106 and ends just below Flags at 107. That puts it inside
        /// MeasureBlock but outside OptionsBlock.
        /// </summary>
        public static readonly ModbusRegister Aux3 = new ModbusRegister()
        {
            Register = 105, MeasureType = typeof(float)
        };

        /// <summary>
        /// This is offset 0 of OptionsBlock and offset 6 of MeasureBlock.
        /// </summary>
        public static readonly ModbusRegister Flags = new ModbusRegister()
        {
            Register = 107, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// Cmd, Aux1 and Aux2 are Int16 at 108, 109 and 110, one apart, filling the gap before the
        /// float run starts at 111.
        /// </summary>
        public static readonly ModbusRegister Cmd = new ModbusRegister()
        {
            Register = 108, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister Aux1 = new ModbusRegister()
        {
            Register = 109, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister Aux2 = new ModbusRegister()
        {
            Register = 110, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// From here to ClearStat at 139, every entry is a float on an odd address: 111, 113, and
        /// so on up to 139, each followed by its second register.
        /// </summary>
        public static readonly ModbusRegister Current = new ModbusRegister()
        {
            Register = 111, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister Voltage = new ModbusRegister()
        {
            Register = 113, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister LoadCell = new ModbusRegister()
        {
            Register = 115, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister TcMV = new ModbusRegister()
        {
            Register = 117, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister Tc_CJ = new ModbusRegister()
        {
            Register = 119, MeasureType = typeof(float)
        };

        /// <summary>
        /// IsTemperature is set on TC, NTC and Rtd. Their raw companions TcMV, NTCmV and RtdOhm
        /// leave it false.
        /// </summary>
        public static readonly ModbusRegister TC = new ModbusRegister()
        {
            Register = 121,
            MeasureType = typeof(float),
            IsTemperature = true
        };

        /// <summary>
        /// This entry is distinct from Tc_CJ at 119 and from SetCJ at 191, although all three names
        /// refer to CJ.
        /// </summary>
        public static readonly ModbusRegister CJ = new ModbusRegister()
        {
            Register = 123, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister NTCmV = new ModbusRegister()
        {
            Register = 125, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister NTC = new ModbusRegister()
        {
            Register = 127,
            MeasureType = typeof(float),
            IsTemperature = true
        };

        public static readonly ModbusRegister Rtd = new ModbusRegister()
        {
            Register = 129,
            MeasureType = typeof(float),
            IsTemperature = true
        };

        public static readonly ModbusRegister RtdOhm = new ModbusRegister()
        {
            Register = 131, MeasureType = typeof(float)
        };

        /// <summary>
        /// Min, Max and ClearStat sit 100 below GenMin, GenMax and GenClearStat: 133/233, 135/235
        /// and 139/239.
        /// </summary>
        public static readonly ModbusRegister Min = new ModbusRegister()
        {
            Register = 133, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister Max = new ModbusRegister()
        {
            Register = 135, MeasureType = typeof(float)
        };

        /// <summary>
        /// It lies 100 below GenAvg at 237, the generation entry that takes address 237.
        /// </summary>
        public static readonly ModbusRegister ValueIstantFiltred =
            new ModbusRegister()
            {
                Register = 137, MeasureType = typeof(float)
            };

        public static readonly ModbusRegister ClearStat = new ModbusRegister()
        {
            Register = 139, MeasureType = typeof(float)
        };

        /// <summary>
        /// DataloggerSampleRateId at 141, DataloggerSampleRateData at 142 and PowerOffTime at 143
        /// are the last three Int16 entries inside OptionsBlock.
        /// </summary>
        public static readonly ModbusRegister DataloggerSampleRateId = new ModbusRegister()
        {
            Register = 141, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister DataloggerSampleRateData = new ModbusRegister()
        {
            Register = 142, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister PowerOffTime = new ModbusRegister()
        {
            Register = 143, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// It lies above 143, so it is read only through MeasureBlock and not OptionsBlock. The
        /// same holds for every measure entry from here up to 195.
        /// </summary>
        public static readonly ModbusRegister RealTimeClock = new ModbusRegister()
        {
            Register = 145, MeasureType = typeof(Int64)
        };

        public static readonly ModbusRegister PowerOffTimeLeft = new ModbusRegister()
        {
            Register = 147, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister AnalogAvgFilter = new ModbusRegister()
        {
            Register = 148, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// The four pulse entries sit two addresses apart, at 151, 153, 155 and 157.
        /// </summary>
        public static readonly ModbusRegister PulseCounterNeg = new ModbusRegister()
        {
            Register = 151, MeasureType = typeof(Int64)
        };

        public static readonly ModbusRegister PulseCounterPos = new ModbusRegister()
        {
            Register = 153, MeasureType = typeof(Int64)
        };

        public static readonly ModbusRegister PulseDurationNeg = new ModbusRegister()
        {
            Register = 155, MeasureType = typeof(Int64)
        };

        public static readonly ModbusRegister PulseDurationPos = new ModbusRegister()
        {
            Register = 157, MeasureType = typeof(Int64)
        };

        /// <summary>
        /// CounterTimeOutMaxFrew, ValueTimeOut and CounterTimeOutMinFrew are Int16 at 159, 160 and
        /// 161.
        /// </summary>
        public static readonly ModbusRegister CounterTimeOutMaxFrew = new ModbusRegister()
        {
            Register = 159, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister ValueTimeOut = new ModbusRegister()
        {
            Register = 160, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister CounterTimeOutMinFrew = new ModbusRegister()
        {
            Register = 161, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// Period takes 163 and 164, and Frequency follows at 165.
        /// </summary>
        public static readonly ModbusRegister Period = new ModbusRegister()
        {
            Register = 163, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister Frequency = new ModbusRegister()
        {
            Register = 165, MeasureType = typeof(float)
        };

        /// <summary>
        /// Each divisor is Int32 over two registers: the negative one takes 167..168 and the
        /// positive one takes 169..170.
        /// </summary>
        public static readonly ModbusRegister DigitalNegativeDivisor =
            new ModbusRegister()
            {
                Register = 167, MeasureType = typeof(Int32)
            };

        public static readonly ModbusRegister DigitalPositiveDivisor =
            new ModbusRegister()
            {
                Register = 169, MeasureType = typeof(Int32)
            };

        /// <summary>
        /// Its generation counterpart GenAvg is at 237, not 171 + 100 = 271, so the 100 offset does
        /// not hold for this pair.
        /// </summary>
        public static readonly ModbusRegister AVG = new ModbusRegister()
        {
            Register = 171, MeasureType = typeof(float)
        };

        /// <summary>
        /// It takes 175 and 176. No entry is defined between 177 and 190, below SetCJ at 191.
        /// </summary>
        public static readonly ModbusRegister BatteryLevel = new ModbusRegister()
        {
            Register = 175, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister SetCJ = new ModbusRegister()
        {
            Register = 191, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister TriggerLevel = new ModbusRegister()
        {
            Register = 193, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister DataLoggerRecordLenght =
            new ModbusRegister()
            {
                Register = 195, MeasureType = typeof(long)
            };

        /// <summary>
        /// Most generation entries up to 239 sit 100 above their measure counterpart, e.g. Current
        /// 111 and GenCurrent 211. GenSetCJ at 241 does not follow this, since SetCJ is at 191.
        /// </summary>
        public static readonly ModbusRegister GenStatus = new ModbusRegister()
        {
            Register = 201, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// GenERR and GenFLAGS repeat the measure layout 100 higher: ErrorFlags 103 becomes 203,
        /// and Flags 107 becomes 207.
        /// </summary>
        public static readonly ModbusRegister GenERR = new ModbusRegister()
        {
            Register = 203, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister GenFLAGS = new ModbusRegister()
        {
            Register = 207, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister GenCMD = new ModbusRegister()
        {
            Register = 208, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister GenAUX1 = new ModbusRegister()
        {
            Register = 209, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister GenAUX2 = new ModbusRegister()
        {
            Register = 210, MeasureType = typeof(Int16)
        };

        public static readonly ModbusRegister GenCurrent = new ModbusRegister()
        {
            Register = 211, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenVoltage = new ModbusRegister()
        {
            Register = 213, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenLoadCell = new ModbusRegister()
        {
            Register = 215, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenTcMV = new ModbusRegister()
        {
            Register = 217, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenTc_CJ = new ModbusRegister()
        {
            Register = 219, MeasureType = typeof(float)
        };

        /// <summary>
        /// Like TC at 121, it sets IsTemperature, while its raw neighbours GenTcMV and GenRtdOhm do
        /// not.
        /// </summary>
        public static readonly ModbusRegister GenTC = new ModbusRegister()
        {
            Register = 221,
            MeasureType = typeof(float),
            IsTemperature = true
        };

        public static readonly ModbusRegister GenCJ = new ModbusRegister()
        {
            Register = 223, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenNTCmV = new ModbusRegister()
        {
            Register = 225, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenNTC = new ModbusRegister()
        {
            Register = 227,
            MeasureType = typeof(float),
            IsTemperature = true
        };

        public static readonly ModbusRegister GenRtd = new ModbusRegister()
        {
            Register = 229,
            MeasureType = typeof(float),
            IsTemperature = true
        };

        public static readonly ModbusRegister GenRtdOhm = new ModbusRegister()
        {
            Register = 231, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenMin = new ModbusRegister()
        {
            Register = 233, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenMax = new ModbusRegister()
        {
            Register = 235, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenAvg = new ModbusRegister()
        {
            Register = 237, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenClearStat = new ModbusRegister()
        {
            Register = 239, MeasureType = typeof(float)
        };

        public static readonly ModbusRegister GenSetCJ = new ModbusRegister()
        {
            Register = 241, MeasureType = typeof(float)
        };

        /// <summary>
        /// It sits exactly 100 above PowerOffTimeLeft at 147.
        /// </summary>
        public static readonly ModbusRegister GenPowerOffTimeLeft =
            new ModbusRegister()
            {
                Register = 247, MeasureType = typeof(Int16)
            };

        /// <summary>
        /// The pulse generation counts and times are Int32, two addresses apart. GenPulseHi and
        /// GenPulseLow at 263..266 close the generation block.
        /// </summary>
        public static readonly ModbusRegister GenPulseCounterRemaining =
            new ModbusRegister()
            {
                Register = 251, MeasureType = typeof(Int32)
            };

        /// <summary>
        /// The Int32 entries at 253, 255 and 257 each take two registers, ending at 258. No entry
        /// is defined from 259 to 262.
        /// </summary>
        public static readonly ModbusRegister GenPulseCount = new ModbusRegister()
        {
            Register = 253, MeasureType = typeof(Int32)
        };

        public static readonly ModbusRegister GenPulseTimeON = new ModbusRegister()
        {
            Register = 255, MeasureType = typeof(Int32)
        };

        public static readonly ModbusRegister GenPulseTimeOFF = new ModbusRegister()
        {
            Register = 257, MeasureType = typeof(Int32)
        };

        public static readonly ModbusRegister GenPulseHi = new ModbusRegister()
        {
            Register = 263, MeasureType = typeof(float)
        };

        /// <summary>
        /// As a float it takes 265 and 266, the last register of GenerationBlock.
        /// </summary>
        public static readonly ModbusRegister GenPulseLow = new ModbusRegister()
        {
            Register = 265, MeasureType = typeof(float)
        };

        /// <summary>
        /// Same address as GenPulseHi, so both names refer to register 263.
        /// </summary>
        public static readonly ModbusRegister Ramp_Amplitude = new ModbusRegister()
        {
            Register = 263, MeasureType = typeof(float)
        };

        /// <summary>
        /// Ramp_Type and the entries after it lie above 266, outside every block defined here.
        /// </summary>
        public static readonly ModbusRegister Ramp_Type = new ModbusRegister()
        {
            Register = 293, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// Ramp_LastPointId at 296 and Ramp_Flags at 297 are Int16, one apart.
        /// </summary>
        public static readonly ModbusRegister Ramp_LastPointId =
            new ModbusRegister()
            {
                Register = 296, MeasureType = typeof(Int16)
            };

        public static readonly ModbusRegister Ramp_Flags = new ModbusRegister()
        {
            Register = 297, MeasureType = typeof(Int16)
        };

        /// <summary>
        /// Ramp_FirstPoint and Ramp_Points both start at 311. Ramp_Points spans 311..350 and has no
        /// MeasureType.
        /// </summary>
        public static readonly ModbusRegister Ramp_FirstPoint = new ModbusRegister()
        {
            Register = 311, MeasureType = typeof(Int32)
        };

        /// <summary>
        /// With Length 40 the span is 311 + 40 - 1 = 350. Ramp_FirstPoint's two registers, 311 and
        /// 312, are the first pair inside it.
        /// </summary>
        public static readonly ModbusRegister Ramp_Points = new ModbusRegister()
        {
            Register = 311, Length = 40
        };
    }
}
