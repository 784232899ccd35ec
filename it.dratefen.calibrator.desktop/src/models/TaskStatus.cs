namespace it.dratefen.calibrator.desktop.models
{
    /// <summary>
    /// What the TaskBus is doing; a new bus starts in BUS_STARTING.
    /// </summary>
    public enum TaskStatus
    {
        BUS_STARTING, BUS_IDLE, BUS_READING, BUS_WRITING, BUS_COMMAND, BUS_PAUSED, BUS_STOPPED, ERROR
    }
}
