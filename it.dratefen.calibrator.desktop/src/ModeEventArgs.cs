/*
 * Carries the modality that ChangeMode queued, for OnModeChanged subscribers.
 */
using it.dratefen.calibrator.desktop.models;
using System;

namespace it.dratefen.calibrator.desktop
{
    public class ModeEventArgs: EventArgs
    {
        public Modes.Modality Mode;
    }
}
