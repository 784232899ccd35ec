/*
 * Holds the fixed catalogue of selectable modes. Each Modality pairs a string Key with numeric
 * Code, Type and Channel values and the MODE, UI and CATEGORY it belongs to. Modalities keeps
 * these in one static List built at type initialisation. The OFF and Off properties pick the
 * switched-off entry out of that list. The three grouped properties wrap filtered copies of it in
 * WPF ListCollectionViews, grouped by mode and category, for binding. Every view and lookup hands
 * out the same Modality instances held in List.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Data;
using it.dratefen.calibrator.desktop.models.Registers;
using it.dratefen.log;
using static System.Collections.Specialized.BitVector32;

namespace it.dratefen.calibrator.desktop.models.Modes
{
    /// <summary>
    /// Plain data record for one selectable mode. It raises no change notifications, so edits to an
    /// instance after binding are not pushed to bound controls.
    /// </summary>
    public class Modality
    {
        /// <summary>
        /// First grouping level in Modalities.GroupedList. In List it is OFF, GENERATION or MISURE.
        /// </summary>
        public MODE Mode { get; set; }
        /// <summary>
        /// Frequency and pulse entries in List get their own values (GEN_FREQ, MEAS_PULSE and the
        /// like), and all others use GEN or MEAS.
        /// </summary>
        public UI Ui { get; set; }
        /// <summary>
        /// Defaults to true. The grouped views in Modalities drop entries with Show false, which in
        /// List is only the OFF entry.
        /// </summary>
        public bool Show { get; set; } = true;
        /// <summary>
        /// Matches a constant in Calibrations, such as "ThermocoupleJ". It is not unique in List:
        /// most keys appear twice, once under GENERATION and once under MISURE, so Key alone cannot
        /// pick an entry but Code can.
        /// </summary>
        public string Key { get; set; }
        /// <summary>
        /// Second grouping level in the views. Only the OFF entry in List uses Others.
        /// </summary>
        public CATEGORY Category { get; set; } = CATEGORY.Others;
        /// <summary>
        /// Unique across List. Measurement entries use 1 to 37, OFF uses 100 and generation entries
        /// use 101 to 137. A generation entry's code is the matching measurement code plus 100:
        /// ThermocoupleJ is 5 when measuring and 105 when generating.
        /// </summary>
        public UInt16 Code { get; set; }
        /// <summary>
        /// Shared by both directions of the same Key. The ranges in List are 0 to 3 for current and
        /// voltage, 4 for load cell, 5 for frequency, 6 for pulse train, 20 to 28 for thermocouples
        /// and 40 to 60 for RTDs. RTDs take three consecutive values per sensor, for 2, 3 and 4
        /// wires: Pt500 is 43, 44 and 45. ThermocoupleL uses 28 although it sits between E (23) and
        /// N (24).
        /// </summary>
        public UInt16 Type { get; set; }
        /// <summary>
        /// In List this is 0 for most entries, 1 for the VoltageHi and VoltageLow entries of each
        /// direction, and 2 for the PulseTrain entries.
        /// </summary>
        public UInt16 Channel { get; set; }

    }
    /// <summary>
    /// Adds only static members to RegisterMap, so every lookup here works without an instance.
    /// </summary>
    public class Modalities : RegisterMap
    {
        /// <summary>
        /// Compared in OffMode against the UInt16 Code. Both sides widen to int, so 100 matches the
        /// OFF entry's Code of 100.
        /// </summary>
        private const short OFF_CODE = 100;
        /// <summary>
        /// Codes 38 and 138 are one past the last measurement code (37) and the last generation
        /// code (137). Neither belongs to any entry in List.
        /// </summary>
        public static List<short> IGNORE = new List<short>() { 38, 138 };

        /// <summary>
        /// Looks the entry up again on every read instead of caching it. Because List holds the
        /// instances, each read returns the same object that Off returns.
        /// </summary>
        public static Modality OFF
        {
            get
            {
                return OffMode();
            }
        }

        private static Modality OffMode()
        {
            // Single throws InvalidOperationException when no entry or more than one has Code 100.
            // Removing the OFF entry, or giving a second entry that code, makes OFF throw on read.
            return List.Single(item => item.Code == OFF_CODE);
        }

        /// <summary>
        /// Built once during static initialisation. The private setter stops callers replacing the
        /// list, but not adding to or editing it. Order matters, because the views copy it without
        /// sorting. Generation has only 2-wire RTDs, so its RTD codes step by 3 (114, 117, 120 up
        /// to 132), and the codes in between have no entry.
        /// </summary>
        public static List<Modality> List { get; private set; } = new List<Modality>
        {
            //OFF:
            new Modality()
            {
                // MODE.OFF together with Show false keeps this entry out of every grouped view.
                // Its Code 100 is what OffMode searches for. As elsewhere in the list, Key is a
                // literal equal to a Calibrations constant, here OFF.
                Category = CATEGORY.Others,
                Mode = MODE.OFF,
                Ui = UI.OFF,
                Show = false,
                Key = "ModeOFF",
                Code = 100,
                Type = 0,
                Channel = 0
            },
            //GENERATION Current/Voltage:
            new Modality()
            {
                Category = CATEGORY.CurrentVoltage,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "GenerationPassiveCurrent",
                Code = 101,
                Type = 0,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.CurrentVoltage,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "GenerationActiveCurrent",
                Code = 102,
                Type = 1,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.CurrentVoltage,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "VoltageHi",
                Code = 103,
                Type = 2,
                Channel = 1
            },
            new Modality()
            {
                Category = CATEGORY.CurrentVoltage,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "VoltageLow",
                Code = 104,
                Type = 3,
                Channel = 1
            },
            //GENERATION Termocouple:
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "ThermocoupleJ",
                Code = 105,
                Type = 20,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "ThermocoupleK",
                Code = 106,
                Type = 21,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "ThermocoupleT",
                Code = 107,
                Type = 22,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "ThermocoupleE",
                Code = 108,
                Type = 23,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "ThermocoupleL",
                Code = 109,
                Type = 28,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "ThermocoupleN",
                Code = 110,
                Type = 24,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "ThermocoupleR",
                Code = 111,
                Type = 25,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "ThermocoupleS",
                Code = 112,
                Type = 26,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "ThermocoupleB",
                Code = 113,
                Type = 27,
                Channel = 0
            },
            //GENERATION RTD:
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "Pt100_2W",
                Code = 114,
                Type = 40,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "Pt500_2W",
                Code = 117,
                Type = 43,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "Pt1000_2W",
                Code = 120,
                Type = 46,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "Cu50_2W",
                Code = 123,
                Type = 49,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "Cu100_2W",
                Code = 126,
                Type = 52,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "Ni100_2W",
                Code = 129,
                Type = 55,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "Ni120_2W",
                Code = 132,
                Type = 58,
                Channel = 0
            },
            //GENERATION LOAD CELL:
            new Modality()
            {
                Category = CATEGORY.LoadCell,
                Mode = MODE.GENERATION,
                Ui = UI.GEN,
                Key = "LoadCell",
                Code = 135,
                Type = 4,
                Channel = 0
            },
            //GENERATION FREQUENCY:
            new Modality()
            {
                Category = CATEGORY.Frequency,
                Mode = MODE.GENERATION,
                Ui = UI.GEN_FREQ,
                Key = "Frequency",
                Code = 136,
                Type = 5,
                Channel = 0
            },
            //GENERATION PULSE:
            new Modality()
            {
                Category = CATEGORY.Pulse,
                Mode = MODE.GENERATION,
                Ui = UI.GEN_PULSE,
                Key = "PulseTrain",
                Code = 137,
                Type = 6,
                Channel = 2
            },
            //MISURE Current/Voltage:
                        new Modality()
            {
                Category = CATEGORY.CurrentVoltage,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "MeasurePassiveCurrent",
                Code = 1,
                Type = 0,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.CurrentVoltage,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "MeasureActiveCurrent",
                Code = 2,
                Type = 1,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.CurrentVoltage,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "VoltageHi",
                Code = 3,
                Type = 2,
                Channel = 1
            },
            new Modality()
            {
                Category = CATEGORY.CurrentVoltage,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "VoltageLow",
                Code = 4,
                Type = 3,
                Channel = 1
            },
            //MISURE Termocouple:
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "ThermocoupleJ",
                Code = 5,
                Type = 20,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "ThermocoupleK",
                Code = 6,
                Type = 21,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "ThermocoupleT",
                Code = 7,
                Type = 22,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "ThermocoupleE",
                Code = 8,
                Type = 23,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "ThermocoupleL",
                Code = 9,
                Type = 28,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "ThermocoupleN",
                Code = 10,
                Type = 24,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "ThermocoupleR",
                Code = 11,
                Type = 25,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "ThermocoupleS",
                Code = 12,
                Type = 26,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Termocouple,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "ThermocoupleB",
                Code = 13,
                Type = 27,
                Channel = 0
            },
            //MISURE RTD:
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Pt100_2W",
                Code = 14,
                Type = 40,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Pt100_3W",
                Code = 15,
                Type = 41,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Pt100_4W",
                Code = 16,
                Type = 42,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Pt500_2W",
                Code = 17,
                Type = 43,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Pt500_3W",
                Code = 18,
                Type = 44,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Pt500_4W",
                Code = 19,
                Type = 45,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Pt1000_2W",
                Code = 20,
                Type = 46,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Pt1000_3W",
                Code = 21,
                Type = 47,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Pt1000_4W",
                Code = 22,
                Type = 48,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Cu50_2W",
                Code = 23,
                Type = 49,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Cu50_3W",
                Code = 24,
                Type = 50,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Cu50_4W",
                Code = 25,
                Type = 51,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Cu100_2W",
                Code = 26,
                Type = 52,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Cu100_3W",
                Code = 27,
                Type = 53,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Cu100_4W",
                Code = 28,
                Type = 54,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Ni100_2W",
                Code = 29,
                Type = 55,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Ni100_3W",
                Code = 30,
                Type = 56,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Ni100_4W",
                Code = 31,
                Type = 57,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Ni120_2W",
                Code = 32,
                Type = 58,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Ni120_3W",
                Code = 33,
                Type = 59,
                Channel = 0
            },
            new Modality()
            {
                Category = CATEGORY.Rtd,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "Ni120_4W",
                Code = 34,
                Type = 60,
                Channel = 0
            },
            //MISURE LOAD CELL:
            new Modality()
            {
                Category = CATEGORY.LoadCell,
                Mode = MODE.MISURE,
                Ui = UI.MEAS,
                Key = "LoadCell",
                Code = 35,
                Type = 4,
                Channel = 0
            },
            //MISURE FREQUENCY:
            new Modality()
            {
                Category = CATEGORY.Frequency,
                Mode = MODE.MISURE,
                Ui = UI.MEAS_FREQ,
                Key = "Frequency",
                Code = 36,
                Type = 5,
                Channel = 0
            },
            //MISURE PULSE:
            new Modality()
            {
                Category = CATEGORY.Pulse,
                Mode = MODE.MISURE,
                Ui = UI.MEAS_PULSE,
                Key = "PulseTrain",
                Code = 37,
                Type = 6,
                Channel = 2
            },
        };

        /// <summary>
        /// Builds a new view on every read rather than reusing one. It holds every shown entry of
        /// both directions, grouped by Mode and then by Category, for example GENERATION, then
        /// Termocouple, then ThermocoupleJ.
        /// </summary>
        public static ListCollectionView GroupedList
        {
            get
            {
                // Where(Show) removes only the OFF entry. ToList copies the references into a new
                // list, so the view never adds to or removes from List itself.
                var view = new ListCollectionView(List.Where(item => item.Show)
                    .ToList());
                // PropertyGroupDescription resolves the property name as a string at run time.
                // Renaming Mode or Category on Modality therefore breaks the grouping with no
                // compile error.
                view.GroupDescriptions.Add(new PropertyGroupDescription("Mode"));
                // Added second, so Category groups nest inside each Mode group instead of
                // splitting at the top level.
                view.GroupDescriptions.Add(new PropertyGroupDescription("Category"));
               
                return view;
            }
        }

        /// <summary>
        /// Only MISURE entries, grouped by Category alone. Its Rtd group holds the 21 measurement
        /// RTD entries, codes 14 to 34, Pt100_2W through Ni120_4W.
        /// </summary>
        public static ListCollectionView MeasureGroupedList
        {
            get
            {
                var view = new ListCollectionView(List.Where(item => item.Show && item.Mode == MODE.MISURE)
                    .ToList());
                view.GroupDescriptions.Add(new PropertyGroupDescription("Category"));
                return view;
            }
        }

        /// <summary>
        /// Generation counterpart of MeasureGroupedList. Its Rtd group holds just the seven 2-wire
        /// entries, codes 114 to 132.
        /// </summary>
        public static ListCollectionView GenerationGroupedList
        {
            get
            {
                var view = new ListCollectionView(List.Where(item => item.Show && item.Mode == MODE.GENERATION)
                    .ToList());
                view.GroupDescriptions.Add(new PropertyGroupDescription("Category"));
                return view;
            }
        }

        /// <summary>
        /// Reaches the OFF entry by MODE.OFF instead of by code 100. First returns the earliest
        /// match and throws InvalidOperationException only when no entry has MODE.OFF, so unlike
        /// OFF it tolerates duplicates.
        /// </summary>
        public static Modality Off
        {
            get
            {
                return List.First(item => item.Mode == MODE.OFF);
            }
        }
    }

}
