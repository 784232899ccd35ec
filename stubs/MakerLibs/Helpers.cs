// Stand-in for the maker's it.dratefen.helpers library (served by no registry): the helpers the
// calibrator calls.
using System;
using System.Collections.Generic;
using System.Linq;

namespace it.dratefen.helpers
{
    public static class HelperList
    {
        /// <summary>A new list holding the same items.</summary>
        public static List<T> CloneList<T>(List<T> list) { return new List<T>(list); }

        /// <summary>A new dictionary holding the same keys and values.</summary>
        public static Dictionary<K, V> CloneDictionary<K, V>(Dictionary<K, V> dictionary)
        {
            return new Dictionary<K, V>(dictionary);
        }
    }

    public static class Extensions
    {
        private static readonly DateTime epoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);

        /// <summary>Seconds since 1970-01-01 UTC.</summary>
        public static int DateTimeToEpoch(this DateTime time)
        {
            return (int)(time.ToUniversalTime() - epoch).TotalSeconds;
        }

        /// <summary>The two 16-bit words of an epoch, low word first.</summary>
        public static ushort[] EpochToUshort(this int epoch)
        {
            return new ushort[] { (ushort)(epoch & 0xFFFF), (ushort)((uint)epoch >> 16) };
        }

        /// <summary>The bytes of 16-bit registers, each register low byte first.</summary>
        public static byte[] RegToByteArray(this ushort[] registers)
        {
            return registers.SelectMany(BitConverter.GetBytes).ToArray();
        }
    }
}
