/*
 * Holds a fixed table that maps each measurement type name to a Ranges entry carrying a lower and
 * an upper bound, so the class is both the table holder and the type of its entries. The table is
 * built once, when the type is first used, and callers read bounds with a lookup such as
 * List["ThermocoupleK"].Max, which gives 1372.1. Keys use the default string comparer, so lookup
 * is case-sensitive. The private setter stops callers from replacing the table but not from adding
 * or removing entries. Each key has its own instance, so editing the Pt100_2W entry leaves
 * Pt100_3W unchanged even though their values match.
 */
using System.Collections.Generic;

namespace it.dratefen.calibrator.desktop.models.Tables
{
    /// <summary>
    /// Valid limits per measurement type, looked up by the type name. A name missing from the list
    /// makes the indexer throw KeyNotFoundException.
    /// </summary>
    public class Ranges
    {
        /// <summary>
        /// Min is meant to be at most Max, but nothing here enforces it.
        /// </summary>
        public double Min { get; set; }
        /// <summary>
        /// Upper bound of the entry. Not every entry follows the 0.1 margin pattern. ThermocoupleR
        /// and ThermocoupleS stop at 1768.2. LoadCell runs from -0.3 to 2.5, and Frequency from 0.1
        /// to 10000. The PulseTrain entries run from 0 to 999999, and ColdJunction from 0 to 1.
        /// Code that derives limits by stripping a 0.1 margin would therefore misread these
        /// entries.
        /// </summary>
        public double Max { get; set; }
        /// <summary>
        /// The table is static and its entries are mutable, so changing Min or Max on an entry
        /// changes it for every caller. Most bounds lie 0.1 beyond a round value, for example 3.9
        /// to 24.1 for the 4–20 current types, so a reading right at the limit still falls inside.
        /// Sensors that differ only in wiring (2W, 3W, 4W) share one range.
        /// </summary>
        public static Dictionary<string, Ranges> List { get; private set; } = new Dictionary<string, Ranges>()
            {
                { 
                    "MeasurePassiveCurrent",
                    new Ranges(){ Min = -0.1, Max = 24.1 }
                },
                { "MeasureActiveCurrent",
                    new Ranges(){ Min = -0.1, Max = 24.1 }
                },
                { "MeasurePassiveCurrent420",
                    new Ranges(){ Min = 3.9, Max = 24.1 } },
                { "MeasureActiveCurrent420",
                    new Ranges(){ Min = 3.9, Max = 24.1 }
                },
                { "VoltageHi",
                    new Ranges(){ Min = -0.1, Max = 27.1 }
                },
                { "VoltageLow",
                    new Ranges(){ Min = -10.1, Max = 90.1 }
                },
                { "ThermocoupleJ",
                    new Ranges(){ Min = -210.1, Max = 1200.1 }
                },
                { "ThermocoupleK",
                    new Ranges(){ Min = -200.1, Max = 1372.1 }
                },
                { "ThermocoupleT",
                    new Ranges(){ Min = -200.1, Max = 400.1 }
                },
                { "ThermocoupleE",
                    new Ranges(){ Min = -200.1, Max = 1000.1 }
                },
                { "ThermocoupleL",
                    new Ranges(){ Min = -200.1, Max = 800.1 }
                },
                { "ThermocoupleN",
                    new Ranges(){ Min = -200.1, Max = 1300.1 }
                },
                { "ThermocoupleR",
                    new Ranges(){ Min = -50.1, Max = 1768.2 }
                },
                { "ThermocoupleS",
                    new Ranges(){ Min = -50.1, Max = 1768.2 }
                },
                { "ThermocoupleB",
                    new Ranges(){ Min = 249.9, Max = 1820.1 }
                },
                { "Pt100_2W",
                    new Ranges(){ Min = -200.1, Max = 850.1 }
                },
                { "Pt100_3W",
                    new Ranges(){ Min = -200.1, Max = 850.1 }
                },
                { "Pt100_4W",
                    new Ranges(){ Min = -200.1, Max = 850.1 }
                },
                { "Pt500_2W",
                    new Ranges(){ Min = -200.1, Max = 850.1 }
                },
                { "Pt500_3W",
                    new Ranges(){ Min = -200.1, Max = 850.1 }
                },
                { "Pt500_4W",
                    new Ranges(){ Min = -200.1, Max = 850.1 }
                },
                { "Pt1000_2W",
                    new Ranges(){ Min = -200.1, Max = 850.1 }
                },
                { "Pt1000_3W",
                    new Ranges(){ Min = -200.1, Max = 850.1 }
                },
                { "Pt1000_4W",
                    new Ranges(){ Min = -200.1, Max = 850.1 }
                },
                { "Cu50_2W",
                    new Ranges(){ Min = -180.1, Max = 200.1 }
                },
                { "Cu50_3W",
                    new Ranges(){ Min = -180.1, Max = 200.1 }
                },
                { "Cu50_4W",
                    new Ranges(){ Min = -180.1, Max = 200.1 }
                },
                { "Cu100_2W",
                    new Ranges(){ Min = -180.1, Max = 200.1 }
                },
                { "Cu100_3W",
                    new Ranges(){ Min = -180.1, Max = 200.1 }
                },
                { "Cu100_4W",
                    new Ranges(){ Min = -180.1, Max = 200.1 }
                },
                { "Ni100_2W",
                    new Ranges(){ Min = -60.1, Max = 250.1 }
                },
                { "Ni100_3W",
                    new Ranges(){ Min = -60.1, Max = 250.1 }
                },
                { "Ni100_4W",
                    new Ranges(){ Min = -60.1, Max = 250.1 }
                },
                { "Ni120_2W",
                    new Ranges(){ Min = -60.1, Max = 250.1 }
                },
                { "Ni120_3W",
                    new Ranges(){ Min = -60.1, Max = 250.1 }
                },
                { "Ni120_4W",
                    new Ranges(){ Min = -60.1, Max = 250.1 }
                },
                { "LoadCell",
                    new Ranges(){ Min = -0.3, Max = 2.5 }
                },
                { "Frequency",
                    new Ranges(){ Min = 0.1, Max = 10000 }
                },
                { "PulseTrainPos",
                    new Ranges(){ Min = 0, Max = 999999 }
                },
                { "PulseTrainNeg",
                    new Ranges(){ Min = 0, Max = 999999 }
                },
                { "ColdJunction",
                    new Ranges(){ Min = 0, Max = 1 }
                }
            };
    }
}
