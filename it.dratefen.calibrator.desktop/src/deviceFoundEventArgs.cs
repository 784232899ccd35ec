/*
 * Carries a newly discovered MSC and how many entries Discovered now holds.
 */
using System;

namespace it.dratefen.calibrator.desktop
{
    public class DeviceFoundEventArgs: EventArgs
    {
        public int PortsFound { get; set; }
        public MSC MSC { get; set; }
    }
}
