// Stand-in for the maker's it.dratefen.types library (served by no registry): the read priority
// of a polled property, which TaskBus takes as its read channel.
namespace it.dratefen.types
{
    public struct ChannelPriority
    {
        /// <summary>Channel 0, which TaskBus reads on every cycle.</summary>
        public static readonly ChannelPriority High = new ChannelPriority(0);

        private readonly int channel;

        private ChannelPriority(int channel) { this.channel = channel; }

        public static implicit operator int(ChannelPriority priority) { return priority.channel; }
    }
}
