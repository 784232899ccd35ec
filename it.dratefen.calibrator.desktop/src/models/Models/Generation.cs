/*
 * Mirrors the generator section of a device's register block. Each settable value is kept in a
 * backing field and, when its property is set, is also passed to a send call keyed by its
 * RegisterMap entry. Reads run the other way: OnRead hands the bus map to Update, which decodes
 * the generation block straight into the same fields without going through the setters, so
 * refreshed values are not sent back. Pulse control queues PULSE commands on the bus, each
 * carrying a single mode word.
 */
using System;
using System.Collections.Generic;
using it.dratefen.calibrator.desktop.models.Registers;
using it.dratefen.types;

namespace it.dratefen.calibrator.desktop.models.Models
{
	public class Generation : UpdatableProperty, IUpdatableProperty
	{
		/// <summary>
		/// Starts at 1000 until the first Update or PulseCount set replaces it.
		/// </summary>
		private int pulse_count = 1000;

		private const ushort AUX_FREQ = 1;

		private const ushort AUX_PAUSE = 4;

		private const ushort AUX_STOP = 0;

		private float current;

		private float voltage;

		private float tc;

		private float cj;

		private float setCj;

		private float ntCmv;

		private bool cjmanual;

		private float rtd;

		private float lc;

		private int pulse_ton;

		private int pulse_toff;

		private float vof;

		private float von;

		public int ErrorFlags { get; private set; }

		public float Current
		{
			get { return current; }
			set
			{
				current = value;
				sendFloat(RegisterMap.GenCurrent, value);
			}
		}

		public float Voltage
		{
			get { return voltage; }
			set
			{
				voltage = value;
				sendFloat(RegisterMap.GenVoltage, value);
			}
		}

		public float TC
		{
			get { return tc; }
			set
			{
				tc = value;
				sendFloat(RegisterMap.GenTC, value);
			}
		}

		public float CJ
		{
			get { return cj; }
			set
			{
				cj = value;
				// Setting a cold-junction value switches manual mode off first, so the flag is
				// sent before the value.
				CjManual = false;
				sendFloat(RegisterMap.GenCJ, value);
			}
		}

		public float NTCmV
		{
			get { return ntCmv; }
			set
			{
				ntCmv = value;
				sendFloat(RegisterMap.GenNTCmV, value);
			}
		}

		public bool CjManual
		{
			get { return cjmanual; }
			set
			{
				cjmanual = value;
				// Manual mode sends MASK_GEN_CJ with FUNCTION_OR, and automatic mode sends the
				// same mask with FUNCTION_AND.
				sendFlag(value ? Flags.FUNCTION_OR : Flags.FUNCTION_AND, Flags.MASK_GEN_CJ);
			}
		}

		public float SetCJ
		{
			get { return setCj; }
			set
			{
				setCj = value;
				// This is the reverse of CJ: setting SetCJ turns manual mode on, again sending the
				// flag before the value.
				CjManual = true;
				sendFloat(RegisterMap.GenSetCJ, value);
			}
		}

		public float Rtd
		{
			get { return rtd; }
			set
			{
				rtd = value;
				sendFloat(RegisterMap.GenRtd, value);
			}
		}

		public float LoadCell
		{
			get { return lc; }
			set
			{
				lc = value;
				sendFloat(RegisterMap.GenLoadCell, value);
			}
		}

		public int PulseCount
		{
			get { return pulse_count; }
			set
			{
				pulse_count = value;
				sendInt(RegisterMap.GenPulseCount, value);
			}
		}

		/// <summary>
		/// PulseCounterRemaining and PulsePaused are changed only by Update.
		/// </summary>
		public int PulseCounterRemaining { get; private set; }

		public int PulseTimeON
		{
			get { return pulse_ton; }
			set
			{
				pulse_ton = value;
				sendInt(RegisterMap.GenPulseTimeON, value);
			}
		}

		public int PulseTimeOFF
		{
			get { return pulse_toff; }
			set
			{
				pulse_toff = value;
				sendInt(RegisterMap.GenPulseTimeOFF, value);
			}
		}

		public float PulseHi
		{
			get { return von; }
			set
			{
				von = value;
				sendFloat(RegisterMap.GenPulseHi, value);
			}
		}

		public float PulseLow
		{
			get { return vof; }
			set
			{
				vof = value;
				sendFloat(RegisterMap.GenPulseLow, value);
			}
		}

		public bool PulsePaused { get; private set; }

		public Generation(TaskBus bus = null) : base(bus)
		{
			ChannelPriority = ChannelPriority.High;
			Registers.Add(RegisterMap.GenerationBlock);
			// Field positions in Update are read through this block's start register.
			offset = RegisterMap.GenerationBlock.Register;
		}

		protected override void OnRead(object sender, EventArgs e)
		{
			Update(bus.Map);
		}

		public void Update(Dictionary<ushort, byte[]> values)
		{
			try
			{
				// If the map has no generation block, this line throws KeyNotFoundException and
				// the catch only logs it, so every field keeps its earlier value. A failure on a
				// later line leaves the fields above it already updated.
				var block = values[RegisterMap.GenerationBlock.Register];
				var genFlags = ToShort(RegisterMap.GenFLAGS, block);
				ErrorFlags = ToShort(RegisterMap.GenERR, block);
				current = ToFloat(RegisterMap.GenCurrent, block);
				voltage = ToFloat(RegisterMap.GenVoltage, block);
				tc = ToFloat(RegisterMap.GenTC, block);
				cj = ToFloat(RegisterMap.GenCJ, block);
				ntCmv = ToFloat(RegisterMap.GenNTCmV, block);
				setCj = ToFloat(RegisterMap.GenSetCJ, block);
				// Unlike the other fields, the manual cold-junction flag is read from the whole
				// map rather than from block.
				cjmanual = ToFlag(Flags.MASK_GEN_CJ, values, null);
				rtd = ToFloat(RegisterMap.GenRtd, block);
				lc = ToFloat(RegisterMap.GenLoadCell, block);
				// Reports paused whenever any bit of MASK_GENERATION_PAUSE is set in the flags
				// word.
				PulsePaused = (genFlags & Flags.MASK_GENERATION_PAUSE) > 0;
				PulseCounterRemaining = ToInt(RegisterMap.GenPulseCounterRemaining, block);
				pulse_count = ToInt(RegisterMap.GenPulseCount, block);
				pulse_ton = ToInt(RegisterMap.GenPulseTimeON, block);
				pulse_toff = ToInt(RegisterMap.GenPulseTimeOFF, block);
				von = ToFloat(RegisterMap.GenPulseHi, block);
				vof = ToFloat(RegisterMap.GenPulseLow, block);
			}
			catch (Exception ex)
			{
				it.dratefen.log.Logs.Error("GENERATION ERROR {0}", ex.Message);
			}
		}

		public void StartPulse(ushort mode)
		{
			bus.addCommand(RegisterCommands.PULSE, new ushort[1] { mode });
		}

		public void StopPulse()
		{
			PausePulse();
			// Blocks the calling thread for 250 ms between queuing the pause and writing zero to
			// the remaining count.
			System.Threading.Thread.Sleep(250);
			sendInt(RegisterMap.GenPulseCounterRemaining, 0);
		}

		public void PausePulse()
		{
			// Queues the same command as StartPulse with a fixed mode of 4, so it matches
			// StartPulse(4).
			bus.addCommand(RegisterCommands.PULSE, new ushort[1] { 4 });
		}

		public void StartFreq()
		{
			// Fixed mode 1, so this matches StartPulse(1).
			bus.addCommand(RegisterCommands.PULSE, new ushort[1] { 1 });
		}
	}
}
