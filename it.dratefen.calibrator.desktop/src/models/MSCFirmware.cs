/*
 * Uploads a firmware image through a text bootloader on a raw serial port. Update sends "boot
 * get", waits for the erase confirmation, then writes the image one byte at a time with a 1 ms
 * pause after each byte. It then waits for the programming confirmation, sends "boot sig" and
 * waits for the signature check. Finally it sends "boot fls", waits, closes the port and waits for
 * the device to reboot. Progress and every reply text reach subscribers through OnProgress.
 */
using System;
using System.IO.Ports;
using System.Linq;
using System.Threading;

namespace it.dratefen.calibrator.desktop.models
{
    public class MSCFirmware
    {
        public event EventHandler<OnProgressEventArgs> OnProgress;

        private const int SERIAL_TIMEOUT = 10000;
        private const int SERIAL_BIT = 8;
        private const int SERIAL_BR = 115200;

        private const int WAIT_ON_EXIT = 5000;
        private const int WAIT_TIMEOUT = 60000;
        private const int WAIT_CONTINUE = 500;
        private const int WAIT_ON_REBOOT = 10000;

        public class OnProgressEventArgs : EventArgs
        {
            public int Percent { get; set; }
            public string Message { get; set; }
        }

        private decimal percent = 0;
        private SerialPort com;

        public MSCFirmware(string port) 
        {
            // RTS/CTS handshake and raised DTR/RTS lines are set, along with long read and write
            // timeouts, for the bootloader exchange.
            com = new SerialPort(port)
            {
                Parity = Parity.None,
                StopBits = StopBits.One,
                ReadTimeout = SERIAL_TIMEOUT,
                WriteTimeout = SERIAL_TIMEOUT,
                DataBits = SERIAL_BIT,
                DtrEnable = true,
                RtsEnable = true,
                BaudRate = SERIAL_BR,
                Handshake = Handshake.RequestToSend
            };
        }
        public void Update(byte[] firmware)
        {
            com.Open();
            com.Write("boot get\r");
            waitFor("Done erasing, waiting file...");
            for (int i = 0; i < firmware.Length; i++)
            {
                com.Write(new byte[] { firmware[i] }, 0, 1);
                if (i % 1024 == 0)
                {
                    // Reported every 1024 bytes, for example byte 1024 of 4096 gives 25. Since i
                    // is always below Length, the value stays under 100.
                    percent = Math.Truncate(((decimal)i / (decimal)firmware.Length) * 100);
                    updateStatus("Updating...");
                }
                Thread.Sleep(1);
            }
            waitFor("Done programming!");
            com.Write("boot sig\r");
            waitFor("Sign Ok!");
            com.Write("boot fls\r");
            Thread.Sleep(WAIT_ON_EXIT);
            com.Close();
            Thread.Sleep(WAIT_ON_REBOOT);
        }
        /// <summary>
        /// Reads one character at a time until the reply contains the text. WAIT_TIMEOUT limits the
        /// number of characters read, not the elapsed time. A silent port instead throws
        /// TimeoutException from ReadChar after ReadTimeout.
        /// </summary>
        private bool waitFor(string data) 
        {
            string rs = "";
            int wait = WAIT_TIMEOUT;
            while (true) 
            {
                char c = (char)com.ReadChar();
                rs += c;
                Thread.Sleep(1);
                if (rs.Contains(data)) 
                {
                    break;
                }
                if (wait < 0) throw new Exception("TIMEOUT WAITING RESPONSE");
                wait--;
            }
            Thread.Sleep(WAIT_CONTINUE);
            // Passes the whole accumulated reply together with the last percent.
            updateStatus(rs);
            return true;
        }
        private void updateStatus(string message)
        {
            OnProgress?.Invoke(this, new OnProgressEventArgs()
            {
                Percent = Convert.ToInt32(this.percent),
                Message = message
            });
        }
    }
}
