/*
 * Mirrors the device configuration held in the measure block. On every bus read, OnRead decodes
 * the block from bus.Map into the private fields. Each setter stores the new value and queues a
 * command on the bus. Flag setters send a value/mask pair, in which boolValue picks FUNCTION_OR
 * for true and FUNCTION_AND for false. The generation alarm is inverted both ways: enabling it
 * sends the clear function, and Update reports it as on when its bit is 0.
 */
using it.dratefen.calibrator.desktop.models.Modes;
using it.dratefen.calibrator.desktop.models.Models;
using it.dratefen.calibrator.desktop.models.Registers;
using it.dratefen.helpers;
using it.dratefen.log;
using System;
using System.Collections.Generic;

namespace it.dratefen.calibrator.desktop
{
    public class Settings: UpdatableProperty, IUpdatableProperty
    {
        private ushort power_off = 0;
        private bool beep_alarm = false;
        private bool genAlarm = false;
        private bool acc = false;
        private bool dl = false;
        private bool dl_rotate = false;
        private ushort dls_idx = 0;
        private ushort dls_data = 0;
        private ushort power_off_timer = 0;

        /// <summary>
        /// The value is multiplied by 60 before it is queued: 5 is sent as 300. Any value above
        /// 1092 makes Convert.ToUInt16 throw OverflowException.
        /// </summary>
        public ushort PowerOffTime { get { return power_off; } set { var minutes = Convert.ToUInt16(value * 60); power_off = minutes; bus.addCommand(RegisterCommands.SET_AUTO_POWER_OFF, new ushort[] { minutes }); } }
        public bool BeeperAlarm { get { return beep_alarm; } set { beep_alarm = value; bus.addCommand(RegisterCommands.SET_MAIN_FLAG, new ushort[] { boolValue(beep_alarm), Flags.MASK_ALARM }); if (debug) { Logs.Debug("ADDED COMMAND FOR BEEPER ALARM ({0}) FLAG MASK: {1}H", beep_alarm.ToString(), Flags.MASK_ALARM.ToString("x").ToUpper()); } } }
        public bool BeeperAlarmGeneration { get { return genAlarm; } set { genAlarm = value; bus.addCommand(RegisterCommands.SET_MAIN_FLAG, new ushort[] { boolValue(!genAlarm), Flags.MASK_GEN_OVERFLOW_ALARM }); if (debug) { Logs.Debug("ADDED COMMAND FOR BEEPER ALARM GENERATION ({0}) FLAG MASK: {1}H", genAlarm.ToString(), Flags.MASK_GEN_OVERFLOW_ALARM.ToString("x").ToUpper()); } } }
        public bool BeeperAlarmPowerOn { get { return acc; } set { acc = value; bus.addCommand(RegisterCommands.SET_MAIN_FLAG, new ushort[] { boolValue(acc), Flags.MASK_ACENSION }); if (debug) { Logs.Debug("ADDED COMMAND FOR BEEPER ALARM POWER ON ({0}) FLAG MASK: {1}H", acc.ToString(), Flags.MASK_ACENSION.ToString("x").ToUpper()); } } }
        public bool BeeperAlarmDatalogger { get { return dl; } set { dl = value; bus.addCommand(RegisterCommands.SET_MAIN_FLAG, new ushort[] { boolValue(dl), Flags.MASK_DATA_LOGGER_BEEP }); if (debug) { Logs.Debug("ADDED COMMAND FOR BEEPER ALARM DATA LOGGER ({0}) FLAG MASK: {1}H", dl.ToString(), Flags.MASK_DATA_LOGGER_BEEP.ToString("x").ToUpper()); } } }
        public bool DataloggerRotate { get { return dl_rotate; } set { dl_rotate = value; bus.addCommand(RegisterCommands.SET_MAIN_FLAG, new ushort[] { boolValue(dl_rotate), Flags.MASK_DATA_LOGGER_ROTATE_ON_OFF }); if (debug) { Logs.Debug("ADDED COMMAND FOR DATA LOGGER ROTATE ({0}) FLAG MASK: {1}H", dl_rotate.ToString(), Flags.MASK_DATA_LOGGER_ROTATE_ON_OFF.ToString("x").ToUpper()); } } }

        public ushort DataloggerSampleRateMode { get { return dls_idx; } set { dls_idx = value; sendShort(RegisterMap.DataloggerSampleRateId, dls_idx); } }
        public ushort DataloggerSampleRateValue { get { return dls_data; } set { dls_data = value; sendShort(RegisterMap.DataloggerSampleRateData, dls_data); } }
        /// <summary>
        /// Only 0 has an effect: it queues a reset with no data. Other values are ignored, and the
        /// field changes only in Update.
        /// </summary>
        public ushort PowerOffTimer { get { return power_off_timer; } set { if (value == 0) bus.addCommand(RegisterCommands.RESET_AUTO_POWER_OFF, new ushort[] { }); } }

        public bool PowerOffTimerEnabled { get { return power_off_timer > 0; } }

        /// <summary>
        /// Left true, so every flag setter logs its command.
        /// </summary>
        private bool debug = true;

        private ushort boolValue(bool value) 
        {
            if (!value) return Flags.FUNCTION_AND;
            return Flags.FUNCTION_OR;
        }

        public Settings(): base()
        {
            // The register of the measure block, the same block whose bytes Update decodes.
            this.offset = RegisterMap.MeasureBlock.Register;
        }

        protected override void OnRead(object sender, EventArgs e)
        {
            this.Update(this.bus.Map);
        }

        /// <summary>
        /// values must contain the measure block's register, or the indexer throws
        /// KeyNotFoundException. The stored PowerOffTime is the raw value divided by 60, so 300
        /// reads as 5.
        /// </summary>
        public void Update(Dictionary<ushort, byte[]> values) {
            byte[] bytes = values[RegisterMap.MeasureBlock.Register];
            ushort flags = Convert.ToUInt16(this.ToShort(RegisterMap.Flags, bytes));
            power_off = Convert.ToUInt16(this.ToShort(RegisterMap.PowerOffTime, bytes) / 60); 
            power_off_timer = (ushort)this.ToShort(RegisterMap.PowerOffTimeLeft, bytes);
            beep_alarm = (flags & Flags.MASK_ALARM) != 0;
            dl = (flags & Flags.MASK_DATA_LOGGER_BEEP) != 0;
            acc = (flags & Flags.MASK_ACENSION) != 0;
            genAlarm = (flags & Flags.MASK_GEN_OVERFLOW_ALARM) == 0;
            dl_rotate = (flags & Flags.MASK_DATA_LOGGER_ROTATE_ON_OFF) != 0;
            dls_idx = (ushort)this.ToShort(RegisterMap.DataloggerSampleRateId, bytes);
            dls_data = (ushort)this.ToShort(RegisterMap.DataloggerSampleRateData, bytes);
            // Only these two properties raise change notifications here.
            raiseEvents(new string[] { "PowerOffTimerEnabled", "PowerOffTimer" });
        }
    }
}
