/*
 * Downloads stored datalogger records through clsSeriale and clsModbus, a Modbus stack separate
 * from ModbusRtu. Download opens the port and reads file-record blocks in order until one is all
 * 0xFFFF. It cuts the collected words into 8-word records, decodes each one that is not erased
 * into a DataloggerRow and closes the port. Rows is never cleared, so each further Download
 * appends to the rows already there. The swap helpers reverse the two bytes of each 16-bit word
 * and treat the first word as the low half.
 */
using Controlli;
using System;
using System.Collections.Generic;
using System.Text;

namespace it.dratefen.calibrator.desktop.models
{
    public class DataloggerRow
    {
        public uint Index { get; private set; }
        public DateTime Timestamp { get; private set; }
        public float Value1 { get; private set; }
        public float Value2 { get; private set; }
        public byte Channel { get; private set; }
        public byte Func { get; private set; }

        public  DataloggerRow(uint index, DateTime timestamp, float value1, float value2, byte channel, byte func)
        {
            Index = index;
            Timestamp = timestamp;
            Value1 = value1;
            Value2 = value2;
            Channel = channel;
            Func = func;
        }
    }

    public class MSCDatalogger
    {
        private readonly DateTime epoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);
        private clsSeriale port = new clsSeriale();
        private clsModbus bus = new clsModbus();

        public List<DataloggerRow> Rows { get; private set; } = new List<DataloggerRow>();

        public readonly String Headers = "INDEX;TYPE;TIMESTAMP;PRIMARY(val)";

        public void Open(string com) 
        {
            // The line settings and address match the ones Connector uses.
            port.Serial_Open(com, 115200, System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, 1000, System.IO.Ports.Handshake.None);
            bus.Modbus_setSerial(ref port);
            bus.Address = 25;
            bus.Timeout = 1000;
            bus.nRetry = 3;
        }
        public void Close()
        {
            port.Serial_Close();
        }
        public List<DataloggerRow> Download(string com)
        {
            Open(com);
            List<int> values = new List<int>();
            for (int i = 0; i < 34951; i++)
            {
                var block = bus.Read_File_Record_Simple(1, i, 15);
                // The first block that is entirely 0xFFFF ends the download. Blocks after it are
                // not read.
                if (nullBlock(block)) break;
                values.AddRange(block);
            }
            // Each record is 8 words; a partial record left at the end is not read.
            for (int i = 0; i + 8 <= values.Count; i += 8)
            {
                processBlock(values.GetRange(i, 8));
            }
            Close();
            return Rows;
        }
        /// <summary>
        /// True only when every word is 0xFFFF. An empty array also gives true.
        /// </summary>
        private bool nullBlock(int[] data) 
        {
            bool nullBlock = true;
            foreach (int val in data)
            {
                if (val != 0xFFFF)
                {
                    nullBlock = false;
                }
            }
            return nullBlock;
        }
        private void processBlock(List<int> block) 
        {
            // Record layout: words 0–1 hold the timestamp, 2–3 the primary value, 4–5 the
            // secondary value, 6 the channel and function, and 7 the index.
            if (!nullBlock(block.ToArray()))
            {
                byte[] infoArray = BitConverter.GetBytes(block[6]);
                int timestamp = ToSwappedInt32(block[0], block[1]);
                float primary = ToSwappedSingle(block[2], block[3]);
                float secondary = ToSwappedSingle(block[4], block[5]);
                uint index = ToSwappedUInt32(block[7]);
                // On a little-endian machine, infoArray[1] is the high byte of word 6: 0x0203
                // gives channel 2 and function 3.
                byte channel = infoArray[1];
                byte func = infoArray[0];

                // Adding one makes the row index count from 1.
                Rows.Add(new DataloggerRow(index + 1, FromUnixTime(timestamp),
                    primary, secondary, channel, func
                ));
            }
        }
        private int ToSwappedInt32(int block0, int block1)
        {
            byte[] b0 = BitConverter.GetBytes(block0);
            byte[] b1 = BitConverter.GetBytes(block1);
            int num1 = BitConverter.ToInt32(new byte[4] { b0[1], b0[0], 0, 0}, 0);
            // Words 0x3412 and 0x5678 swap to 0x1234 and 0x7856, so the result is 0x78561234.
            return BitConverter.ToInt32(new byte[4] { b1[1], b1[0], 0, 0}, 0) << 16 | num1;
        }
        /// <summary>
        /// Produces an IEEE single from two swapped words in the same low-then-high order.
        /// </summary>
        private float ToSwappedSingle(int block0, int block1)
        {
            byte[] b0 = BitConverter.GetBytes(block0);
            byte[] b1 = BitConverter.GetBytes(block1);
            return BitConverter.ToSingle(new byte[4] { b0[1], b0[0], b1[1], b1[0] }, 0);
        }
        private uint ToSwappedUInt32(int block)
        {
            byte[] b0 = BitConverter.GetBytes(block);
            // Swaps the bytes of a single word: 0x3412 becomes 0x1234.
            return BitConverter.ToUInt32(new byte[4] { b0[1], b0[0], 0, 0 }, 0);
        }
        private DateTime FromUnixTime(long unixTime)
        {
            // Seconds after 1970-01-01 UTC. The result has DateTimeKind.Utc.
            return epoch.AddSeconds(unixTime);
        }
    }
}
