// Stand-in for the calibrator device, for the calibrator model's jobs: run on the program side of
// a socat pty pair (stubs/serial/standin.sh), it is a Modbus RTU slave at address 25 on
// stdin/stdout. Its holding registers follow the project's RegisterMap: identity (machine id
// 0x7F00, or the hex id of its argument, firmware, hardware, serial number), a measure block, a
// generation block and the ramp registers. Function 3 reads, 6 and 16 write and keep; a write to
// the command register applies the command with its arguments from Aux1/Aux2/Aux3. Function 20
// (file 1) serves a datalogger, and the text bootloader ("boot get", "boot sig", "boot fls")
// takes a firmware image. What it applies and receives is written to stderr.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Threading;

static class Calibrator
{
    const byte Address = 25;
    // Register numbers as RegisterMap gives them (1-based); the Modbus address is one less.
    const int Status = 101, Aux3 = 105, Flags = 107, Cmd = 108, Aux1 = 109, Aux2 = 110;
    const int PowerOffTime = 143, Clock = 145, PowerOffTimeLeft = 147, GenFlags = 207;
    const int GenPulseCounterRemaining = 251, GenPulseCount = 253;
    const ushort GenerationPause = 0x0200;
    const int Records = 20, RecordWords = 8;

    static readonly ushort[] registers = new ushort[65536];
    static readonly BlockingCollection<byte> input = new BlockingCollection<byte>();
    static readonly Stream output = Console.OpenStandardOutput();
    static byte[] image = new byte[0];

    static ushort Reg(int register) { return registers[register - 1]; }
    static void SetReg(int register, ushort value) { registers[register - 1] = value; }

    static void SetInt(int register, int value)
    {
        SetReg(register, (ushort)(value & 0xFFFF));
        SetReg(register + 1, (ushort)((uint)value >> 16));
    }

    static void SetFloat(int register, float value) { SetInt(register, BitConverter.ToInt32(BitConverter.GetBytes(value), 0)); }

    static void Main(string[] args)
    {
        SetReg(1, args.Length > 0 ? Convert.ToUInt16(args[0], 16) : (ushort)0x7F00);
        SetReg(2, 0x0102);                      // firmware 1.2.3.4, shown as "b.a.d.c"
        SetReg(3, 0x0304);
        SetReg(10, 3);                          // hardware 03
        SetInt(11, 1230042);                    // serial number 123_0042
        SetReg(Status, 100);                    // OFF
        SetReg(Flags, 0x0002 | 0x0008);         // beeper alarm and power-on beep
        float[] measures = { 12.5f, 4.75f, 0.8f, 4.096f, 0.2f, 100f, 21.5f, 1.1f, 25f, 0.5f, 100.2f, 1f, 20f, 12.4f };
        for (int i = 0; i < measures.Length; i++) SetFloat(111 + 2 * i, measures[i]);
        SetFloat(163, 0.02f);                   // period
        SetFloat(165, 50f);                     // frequency
        SetFloat(171, 12.45f);                  // average
        SetFloat(175, 87.5f);                   // battery level
        SetReg(141, 1);                         // datalogger sample rate mode and value
        SetReg(142, 10);
        SetReg(PowerOffTime, 120);
        SetReg(PowerOffTimeLeft, 120);
        SetInt(GenPulseCount, 1000);
        SetReg(293, 2);                         // ramp type, last point, flags and points
        SetReg(296, 4);
        SetReg(297, 1);
        for (int i = 0; i < 5; i++) SetInt(311 + 2 * i, (i + 1) * 250);

        new Thread(() =>
        {
            var stdin = Console.OpenStandardInput();
            int b;
            while ((b = stdin.ReadByte()) >= 0) input.Add((byte)b);
            input.CompleteAdding();
        }) { IsBackground = true }.Start();

        var frame = new List<byte>();
        foreach (byte b in input.GetConsumingEnumerable())
        {
            if (frame.Count == 0 && b == 'b') { Bootloader(); continue; }
            frame.Add(b);
            int length = FrameLength(frame);
            if (length < 0) { frame.Clear(); continue; }
            if (length == 0 || frame.Count < length) continue;
            var request = frame.ToArray();
            frame.Clear();
            if (request[0] == Address && Crc(request, length - 2).SequenceEqual(request.Skip(length - 2))) Answer(request);
        }
    }

    // The whole length of a request whose first bytes are in frame, 0 while unknown, -1 for an
    // unknown function.
    static int FrameLength(List<byte> frame)
    {
        if (frame.Count < 2) return 0;
        switch (frame[1])
        {
            case 3: case 6: return 8;
            case 16: return frame.Count < 7 ? 0 : 9 + frame[6];
            case 20: return frame.Count < 3 ? 0 : 5 + frame[2];
            default: return -1;
        }
    }

    static byte[] Crc(byte[] data, int count)
    {
        int crc = 0xFFFF;
        for (int i = 0; i < count; i++)
        {
            crc ^= data[i];
            for (int bit = 0; bit < 8; bit++) crc = (crc & 1) != 0 ? (crc >> 1) ^ 0xA001 : crc >> 1;
        }
        return new[] { (byte)(crc & 0xFF), (byte)(crc >> 8) };
    }

    static void Send(params byte[] body)
    {
        var reply = body.Concat(Crc(body, body.Length)).ToArray();
        output.Write(reply, 0, reply.Length);
        output.Flush();
    }

    static int Word(byte[] data, int at) { return data[at] << 8 | data[at + 1]; }

    static void Answer(byte[] request)
    {
        int start = Word(request, 2);
        switch (request[1])
        {
            case 3:
                int count = Word(request, 4);
                var body = new List<byte> { Address, 3, (byte)(count * 2) };
                for (int i = 0; i < count; i++) body.AddRange(new[] { (byte)(registers[start + i] >> 8), (byte)registers[start + i] });
                Send(body.ToArray());
                break;
            case 6:
                Write(start + 1, new[] { (ushort)Word(request, 4) });
                Send(request.Take(6).ToArray());
                break;
            case 16:
                var values = Enumerable.Range(0, Word(request, 4)).Select(i => (ushort)Word(request, 7 + 2 * i)).ToArray();
                Write(start + 1, values);
                Send(request.Take(6).ToArray());
                break;
            case 20:
                int file = Word(request, 4), block = Word(request, 6), words = Word(request, 8);
                if (request[3] != 6 || file != 1) { Send(Address, 0x94, 2); break; }
                var data = new List<byte> { Address, 20, (byte)(2 + words * 2), (byte)(1 + words * 2), 6 };
                for (int w = block * words; w < (block + 1) * words; w++)
                {
                    ushort word = Record(w / RecordWords)[w % RecordWords];
                    data.AddRange(new[] { (byte)(word >> 8), (byte)word });
                }
                Send(data.ToArray());
                break;
        }
    }

    static void Write(int register, ushort[] values)
    {
        for (int i = 0; i < values.Length; i++) SetReg(register + i, values[i]);
        if (register <= Cmd && Cmd < register + values.Length) Command(Reg(Cmd));
    }

    static void Command(ushort command)
    {
        ushort aux1 = Reg(Aux1), aux2 = Reg(Aux2);
        switch (command)
        {
            case 1: SetReg(Status, aux1); break;
            case 2:
                if (aux1 == 1) SetReg(Flags, (ushort)(Reg(Flags) | aux2));
                if (aux1 == 2) SetReg(Flags, (ushort)(Reg(Flags) & ~aux2));
                break;
            case 4: SetInt(Clock, aux1 | aux2 << 16); break;
            case 6: SetReg(PowerOffTimeLeft, Reg(PowerOffTime)); break;
            case 7: SetReg(PowerOffTime, aux1); SetReg(PowerOffTimeLeft, aux1); break;
            case 9:
                SetReg(GenFlags, (ushort)(aux1 == 4 ? Reg(GenFlags) | GenerationPause : Reg(GenFlags) & ~GenerationPause));
                if (aux1 != 4) SetInt(GenPulseCounterRemaining, aux1 == 0 ? 0 : Reg(GenPulseCount) | Reg(GenPulseCount + 1) << 16);
                break;
            case 18:
                if (aux2 == 0x55AA) { SetReg(11, aux1); SetReg(12, Reg(Aux3)); }
                break;
            default:
                Console.Error.WriteLine("command {0} not known", command);
                return;
        }
        Console.Error.WriteLine("command {0} applied with {1} {2} {3}", command, aux1, aux2, Reg(Aux3));
    }

    // One datalogger record as MSCDatalogger decodes it: timestamp, primary and secondary values,
    // channel/function and index, each word byte-swapped; all 0xFFFF past the last record.
    static ushort[] Record(int index)
    {
        if (index >= Records) return Enumerable.Repeat((ushort)0xFFFF, RecordWords).ToArray();
        int time = 1704067200 + index * 60;
        var primary = BitConverter.GetBytes(20f + index / 10f);
        var secondary = BitConverter.GetBytes(index * 1.5f);
        return new[]
        {
            Swap(time & 0xFFFF), Swap(time >> 16),
            (ushort)(primary[0] << 8 | primary[1]), (ushort)(primary[2] << 8 | primary[3]),
            (ushort)(secondary[0] << 8 | secondary[1]), (ushort)(secondary[2] << 8 | secondary[3]),
            (ushort)((index % 3) << 8 | 5), Swap(index),
        };
    }

    static ushort Swap(int word) { return (ushort)((word & 0xFF) << 8 | (word >> 8 & 0xFF)); }

    static void Text(string text)
    {
        var bytes = Encoding.ASCII.GetBytes(text);
        output.Write(bytes, 0, bytes.Length);
        output.Flush();
    }

    // The text bootloader, entered on a 'b': "boot get" takes and keeps the image bytes until they
    // stop for two seconds, "boot sig" checks that an image was taken, "boot fls" flashes it.
    static void Bootloader()
    {
        var line = new StringBuilder("b");
        byte b;
        while (input.TryTake(out b, 1000) && b != '\r') line.Append((char)b);
        switch (line.ToString())
        {
            case "boot get":
                Text("Done erasing, waiting file...\r\n");
                var received = new MemoryStream();
                while (input.TryTake(out b, 2000)) received.WriteByte(b);
                image = received.ToArray();
                Console.Error.WriteLine("image of {0} bytes, SHA-256 {1}", image.Length,
                    BitConverter.ToString(SHA256.Create().ComputeHash(image)).Replace("-", ""));
                Text("Done programming!\r\n");
                break;
            case "boot sig": Text(image.Length > 0 ? "Sign Ok!\r\n" : "Sign error\r\n"); break;
            case "boot fls": Console.Error.WriteLine("image flashed"); break;
        }
    }
}
