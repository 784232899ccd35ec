/*
 * Converts between temperature in °C and a millivolt reading in two ways. With an item ID, it
 * passes the value to the Gradi_to_mV or MV_to_Gradi table lookup with no cold-junction offset.
 * Without one, it models a thermistor read through a divider: millivolts → ohms → °C by the
 * Steinhart–Hart equation 1/T = A + B·ln R + C·ln³R, and back through that equation's closed-form
 * inverse. A, B and C are solved once at class initialisation from three calibration points
 * (t1..t3 in °C, R1..R3 in kΩ).
 */
using System;

namespace it.dratefen.calibrator.desktop.models.Tables
{
    public class ColdJunctionConvert
    {
        public static float CelsiusToMillivolt(string itemID, float value)
        {
            return Gradi_to_mV.GetScaledMeasure(itemID, value, 0f);
        }

        public static float MilliVoltToCelsius(string itemID, float value)
        {
                        return MV_to_Gradi.GetScaledMeasure(itemID, value, 0f);
        }

        public static float MilliVoltToCelsius(float value)
        {
            return OhmToCelsius(MilliVoltToOhm(value));
        }

        public static float CelsiusToMillivolt(float value)
        {
            return OhmToMilliVolt(CelsiusToOhm(value));
        }

        static float OhmToCelsius(double ohm)
        {
            double kelvin = A + B * Math.Log(ohm) + C * Math.Pow(Math.Log(ohm), 3);
            kelvin = 1 / kelvin - 273.15;
            return (float)kelvin;
        }

        private static double CelsiusToOhm(double celsius)
        {
            // Inverts the Steinhart–Hart equation by the closed-form root of the cubic in ln R: y
            // and x are that cubic's terms, and ln R is the difference of the two cube roots.
            double y = (A - 1/(celsius + 273.15))/(C);
            double x = Math.Pow(Math.Pow((B/(3*C)), 3) + Math.Pow(y, 2) / 4, (0.5));
            double Ohm = Math.Exp(Math.Pow((x - y/2), (1.0/3.0)) - Math.Pow((x + y/2), (1.0/3)));
            return Ohm;
        }

        private static double MilliVoltToOhm(float mV)
        {
            double V = mV / 1000d;
            // Divider with a 2048 mV reference and 7500 Ω in the other leg. OhmToMilliVolt is its
            // inverse: 8315 Ω, the 30 °C point, gives 2048·8315/15815 ≈ 1076.8 mV.
            double ohm = V * 7500 / (2.048 - V);
            return ohm;
        }

        private static float OhmToMilliVolt(double ohm)
        {
            float mV = (float)((2048 * ohm) / (7500 + ohm));
            return mV;
        }

        static readonly int t1 = -40;
        static readonly int t2 = 30;
        static readonly int t3 = 125;

        static readonly double R1 = 195.652;
        static readonly double R2 = 8.315;
        static readonly double R3 = 0.531;

        static readonly double L1 = Math.Log(R1 * 1000);
        static readonly double L2 = Math.Log(R2 * 1000);
        static readonly double L3 = Math.Log(R3 * 1000);

        static readonly double Y1 = 1 / (t1 + 273.15);
        static readonly double Y2 = 1 / (t2 + 273.15);
        static readonly double Y3 = 1 / (t3 + 273.15);

        static readonly double y2 = (Y2 - Y1) / (L2 - L1);
        static readonly double y3 = (Y3 - Y1) / (L3 - L1);

        /// <summary>
        /// Static initialisers run in textual order, so y2 and y3 must be declared before C, C
        /// before B, and B before A.
        /// </summary>
        static readonly double C = (y3 - y2) / (L3 - L2) * (1 / (L1 + L2 + L3));
        static readonly double B = y2 - C * (L1 * L1 + L1 * L2 + L2 * L2);
        static readonly double A = Y1 - (B + L1 * L1 * C ) * L1;
    }
}
