// Stand-in for the maker's it.dratefen.log library (served by no registry): the calls the
// calibrator makes, written to the console's error stream.
using System;
using System.Diagnostics;

namespace it.dratefen.log
{
    public static class Logs
    {
        public static void Debug(string format, params object[] args) { Write("DEBUG", format, args); }
        public static void Info(string format, params object[] args) { Write("INFO", format, args); }
        public static void Error(string format, params object[] args) { Write("ERROR", format, args); }

        public static ChronoTrace TraceChrono() { return new ChronoTrace(); }

        // Several callers pass a null argument list: the format is then written as it is.
        private static void Write(string level, string format, object[] args)
        {
            string text = args == null || args.Length == 0 ? format : string.Format(format, args);
            Console.Error.WriteLine("{0:HH:mm:ss.fff} {1} {2}", DateTime.Now, level, text);
        }
    }

    /// <summary>
    /// A stopwatch started when it is taken; Ellapsed is the milliseconds since then.
    /// </summary>
    public class ChronoTrace
    {
        private readonly Stopwatch watch = Stopwatch.StartNew();

        public double Ellapsed { get { return watch.Elapsed.TotalMilliseconds; } }
    }
}
