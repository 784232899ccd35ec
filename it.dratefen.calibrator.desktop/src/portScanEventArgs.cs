using System;

namespace it.dratefen.calibrator.desktop
{
    /// <summary>
    /// Reports a port name and its scan step: OPENING, FOUND, SKIP or an exception message.
    /// </summary>
    public class PortScanEventArgs : EventArgs
    {
        public string port { get; set; }
        public string message { get; set; }
    }
}
