/*
 * Unit tests that check what setters and TaskBus calls put in the bus's private WriteQueue and
 * CommandQueue, read by reflection. They also check what Update decodes from hand-built blocks.
 * xUnit builds a new instance for each test, so every test starts with a fresh, empty bus. Nothing
 * here sends to a device.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using it.dratefen.calibrator.desktop;
using it.dratefen.calibrator.desktop.models;
using it.dratefen.calibrator.desktop.models.Models;
using it.dratefen.calibrator.desktop.models.Registers;
using Xunit;

public class BusRulesTests
{
    private readonly TaskBus bus = new TaskBus();

    /// <summary>
    /// The queue is a dictionary keyed by register, so it holds at most one pending write per
    /// register.
    /// </summary>
    private Dictionary<ModbusRegister, ushort[]> Writes =>
        (Dictionary<ModbusRegister, ushort[]>)Queue("WriteQueue");

    /// <summary>
    /// Each queued command becomes its code followed by its data words, read through its code and
    /// data properties, so a whole command compares as one ushort array.
    /// </summary>
    private List<ushort[]> Commands =>
        ((IEnumerable)Queue("CommandQueue")).Cast<object>()
            .Select(c => new[] { (ushort)c.GetType().GetProperty("code").GetValue(c) }
                .Concat((ushort[])c.GetType().GetProperty("data").GetValue(c)).ToArray())
            .ToList();

    /// <summary>
    /// A wrong field name makes GetField return null and the GetValue call throw.
    /// </summary>
    private object Queue(string name) =>
        typeof(TaskBus).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(bus);

    /// <summary>
    /// Splits four bytes into two words, low word first, the order the setters send.
    /// </summary>
    private static ushort[] Words(byte[] bytes) =>
        new[] { BitConverter.ToUInt16(bytes, 0), BitConverter.ToUInt16(bytes, 2) };

    [Fact]
    public void GenerationSettersQueueLowWordFirstAndTheCjFlag()
    {
        var generation = new Generation(bus);
        generation.Current = 12.5f;
        // 0x12345 is 0x0001_2345, so low word first gives { 0x2345, 0x0001 }.
        generation.PulseCount = 0x12345;
        generation.SetCJ = 21.5f;
        generation.CJ = 3f;

        Assert.Equal(Words(BitConverter.GetBytes(12.5f)), Writes[RegisterMap.GenCurrent]);
        Assert.Equal(new ushort[] { 0x2345, 0x0001 }, Writes[RegisterMap.GenPulseCount]);
        Assert.Equal(Words(BitConverter.GetBytes(21.5f)), Writes[RegisterMap.GenSetCJ]);
        // Setting SetCJ queues an OR of MASK_GEN_CJ and setting CJ queues an AND, in the order the
        // setters ran.
        Assert.Equal(new[]
        {
            new[] { RegisterCommands.SET_MAIN_FLAG, Flags.FUNCTION_OR, Flags.MASK_GEN_CJ },
            new[] { RegisterCommands.SET_MAIN_FLAG, Flags.FUNCTION_AND, Flags.MASK_GEN_CJ },
        }, Commands);
    }

    [Fact]
    public void SettingsSettersQueueCommandsAndWrites()
    {
        var settings = new Settings();
        // A Settings built without a bus gets one here; setConn also subscribes it to the bus's
        // reads.
        settings.setConn(bus);
        settings.PowerOffTime = 2;
        settings.BeeperAlarm = true;
        settings.BeeperAlarmGeneration = true;
        settings.PowerOffTimer = 5;
        settings.PowerOffTimer = 0;
        settings.DataloggerSampleRateValue = 30;

        // PowerOffTime 2 is sent as 120 (2 × 60). BeeperAlarmGeneration true clears
        // MASK_GEN_OVERFLOW_ALARM, so that bit is set when the alarm is off. PowerOffTimer 5
        // queues nothing, and 0 queues RESET_AUTO_POWER_OFF with no data.
        Assert.Equal(new[]
        {
            new[] { RegisterCommands.SET_AUTO_POWER_OFF, (ushort)120 },
            new[] { RegisterCommands.SET_MAIN_FLAG, Flags.FUNCTION_OR, Flags.MASK_ALARM },
            new[] { RegisterCommands.SET_MAIN_FLAG, Flags.FUNCTION_AND, Flags.MASK_GEN_OVERFLOW_ALARM },
            new[] { RegisterCommands.RESET_AUTO_POWER_OFF },
        }, Commands);
        // The sample rate value is a plain register write, not a command.
        Assert.Equal(new ushort[] { 30 }, Writes[RegisterMap.DataloggerSampleRateData]);
    }

    /// <summary>
    /// Writes a value at the register's byte offset from the block start, the same place the
    /// decoders read.
    /// </summary>
    private static void Put(byte[] block, ModbusRegister start, ModbusRegister reg, byte[] value) =>
        Array.Copy(value, 0, block, (reg.Register - start.Register) * 2, value.Length);

    [Fact]
    public void UpdatesDecodeTheBlocks()
    {
        // Both blocks start all zero, so every register not set by Put decodes as 0 or false.
        var measure = new byte[RegisterMap.MeasureBlock.Length * 2];
        var generation = new byte[RegisterMap.GenerationBlock.Length * 2];
        Put(measure, RegisterMap.MeasureBlock, RegisterMap.Flags,
            BitConverter.GetBytes((ushort)(Flags.MASK_ALARM | Flags.MASK_GEN_CJ)));
        // Stored as 150 and read back as 2 at the assert below: 150 / 60 rounds down to 2.
        Put(measure, RegisterMap.MeasureBlock, RegisterMap.PowerOffTime, BitConverter.GetBytes((ushort)150));
        Put(measure, RegisterMap.MeasureBlock, RegisterMap.DataloggerSampleRateId, BitConverter.GetBytes((ushort)4));
        Put(generation, RegisterMap.GenerationBlock, RegisterMap.GenVoltage, BitConverter.GetBytes(7.25f));
        // 70000 is above 65535, so it spans two registers and checks the low-word-first 32-bit
        // read.
        Put(generation, RegisterMap.GenerationBlock, RegisterMap.GenPulseTimeON, BitConverter.GetBytes(70000));
        Put(generation, RegisterMap.GenerationBlock, RegisterMap.GenFLAGS, BitConverter.GetBytes(Flags.MASK_GENERATION_PAUSE));
        var values = new Dictionary<ushort, byte[]>
        {
            { RegisterMap.MeasureBlock.Register, measure },
            { RegisterMap.GenerationBlock.Register, generation },
        };

        var settings = new Settings();
        settings.Update(values);
        Assert.Equal(2, settings.PowerOffTime);
        Assert.True(settings.BeeperAlarm);
        // False because its bit is not among those put into Flags.
        Assert.False(settings.BeeperAlarmPowerOn);
        Assert.True(settings.BeeperAlarmGeneration);
        Assert.Equal(4, settings.DataloggerSampleRateMode);

        var gen = new Generation(bus);
        gen.Update(values);
        Assert.Equal(7.25f, gen.Voltage);
        Assert.Equal(70000, gen.PulseTimeON);
        // CjManual comes from MASK_GEN_CJ in the main Flags register of the measure block.
        // PulsePaused comes from GenFLAGS in the generation block.
        Assert.True(gen.CjManual);
        Assert.True(gen.PulsePaused);
        // Decoding queues no writes back to the device.
        Assert.Empty(Writes);

        // The dictionary holds this same array, so overwriting Flags is seen by the next Update
        // without rebuilding the map.
        Put(measure, RegisterMap.MeasureBlock, RegisterMap.Flags, BitConverter.GetBytes(Flags.MASK_GEN_OVERFLOW_ALARM));
        settings.Update(values);
        Assert.False(settings.BeeperAlarmGeneration);
    }

    [Fact]
    public void QueueRules()
    {
        bus.addWrite(RegisterMap.Aux1, new ushort[] { 1 });
        bus.addWrite(RegisterMap.Aux1, new ushort[] { 2 });
        // A second write to a register that is already queued is dropped, and the first value is
        // kept.
        Assert.Equal(new ushort[] { 1 }, Writes[RegisterMap.Aux1]);

        Assert.True(bus.addReadOnce(RegisterMap.Ramp_Type));
        // addReadOnce returns false when that register is already queued.
        Assert.False(bus.addReadOnce(RegisterMap.Ramp_Type));

        bus.addRead(RegisterMap.MeasureBlock);
        bus.addRead(RegisterMap.MeasureBlock, 2);
        // The same block is accepted twice through addRead, but passed again inside a list it
        // throws ArgumentException.
        Assert.Throws<ArgumentException>(() => bus.addRead(new List<ModbusRegister> { RegisterMap.MeasureBlock }));
    }
}
