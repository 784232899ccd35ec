/*
 * Turns a temperature in °C into the output a sensor would give: millivolts for thermocouple codes
 * 20–28, ohms for RTD codes from 40. A string item ID is first mapped to its numeric code through
 * Table_RTD.ModelKey. Manager then dispatches on that code to a per-family formula whose
 * coefficients come from Table_RTD. Codes below 20, and codes of 61 and above, yield 0. Percent,
 * UnPercent and PercentFrequency are separate linear and reciprocal scaling helpers that use no
 * tables.
 */
using System;

namespace it.dratefen.calibrator.desktop.models.Tables
{
    public class Gradi_to_mV
    {
        public static float GetScaledMeasure(string type, float gradi, float mVCJ)
        {
            int typeDevice = Table_RTD.ModelKey[type];
            return Manager(typeDevice, gradi, mVCJ);
        }

        public static float Manager(int type, float gradi, float mVCJ)
        {
            float ret = 0f;
            if (type >= 40)
            {
                // Codes come in groups of three per family and nominal resistance: 40–42 PT 100,
                // 43–45 PT 500, 46–48 PT 1000, 49–51 CU 50, 52–54 CU 100, 55–57 NI 100, 58–60 NI
                // 120. For example, 50 → (50−40)/3 = 3 → CU 50.
                switch ((short)((type - 40) / 3))
                {
                    case 0:
                        ret = MyTcRtd_g_PT(type, gradi, 100);
                        break;
                    case 1:
                        ret = MyTcRtd_g_PT(type, gradi, 500);
                        break;
                    case 2:
                        ret = MyTcRtd_g_PT(type, gradi, 1000);
                        break;
                    case 3:
                        ret = MyTcRtd_g_CU(type, gradi, 50);
                        break;
                    case 4:
                        ret = MyTcRtd_g_CU(type, gradi, 100);
                        break;
                    case 5:
                        ret = MyTcRtd_g_NI(type, gradi, 100);
                        break;
                    case 6:
                        ret = MyTcRtd_g_NI_120(type, gradi, 120);
                        break;
                }
            }
            else if (type >= 20)
            {
                ret = MyTcRtd_g_TC(type, gradi, mVCJ);
            }
            return ret;
        }

        public static float MyTcRtd_g_TC(string type, float gradi)
        {
            return MyTcRtd_g_TC(Table_RTD.ModelKey[type], gradi, 0f);
        }

        /// <summary>
        /// Each code has a different polynomial on each side of its split temperatures, so the
        /// array depends on where gradi lies. For example, code 25 at 1200 °C falls between 1064.18
        /// and 1664.5 and uses Rg_2.
        /// </summary>
        static float MyTcRtd_g_TC(int type, float gradi, float mVCJ)
        {
            double[] a = null;
            float CJ = mVCJ;

            if (type == 20)
            {
                if (gradi < 760)
                {
                    a = Table_RTD.Jg_1;
                }
                else
                {
                    a = Table_RTD.Jg_2;
                }
            }
            else if (type == 21)
            {
                if (gradi < 0)
                {
                    a = Table_RTD.Kg_1;
                }
                else
                {
                    a = Table_RTD.Kg_2;
                }
            }
            else if (type == 22)
            {
                if (gradi < 0)
                {
                    a = Table_RTD.Tg_1;
                }
                else
                {
                    a = Table_RTD.Tg_2;
                }
            }
            else if (type == 23)
            {
                if (gradi < 0)
                {
                    a = Table_RTD.Eg_1;
                }
                else
                {
                    a = Table_RTD.Eg_2;
                }
            }
            else if (type == 24)
            {
                if (gradi < 0)
                {
                    a = Table_RTD.Ng_1;
                }
                else
                {
                    a = Table_RTD.Ng_2;
                }
            }
            else if (type == 25)
            {
                if (gradi < 1064.18)
                {
                    a = Table_RTD.Rg_1;
                }
                else if (gradi < 1664.5)
                {
                    a = Table_RTD.Rg_2;
                }
                else
                {
                    a = Table_RTD.Rg_3;
                }
            }
            else if (type == 26)
            {
                if (gradi < 1064.18)
                {
                    a = Table_RTD.Sg_1;
                }
                else if (gradi < 1664.5)
                {
                    a = Table_RTD.Sg_2;
                }
                else
                {
                    a = Table_RTD.Sg_3;
                }
            }
            else if (type == 27)
            {
                if (gradi < 630.615)
                {
                    a = Table_RTD.Bg_1;
                }
                else
                {
                    a = Table_RTD.Bg_2;
                }
            }
            else if (type == 28)
            {
                if (gradi < 0)
                {
                    a = Table_RTD.Lg_1;
                }
                else
                {
                    a = Table_RTD.Lg_2;
                }
            }

            double MillivoltTot_S_TMP = 0;
            // Evaluates Σ a[x]·gradi^x, where a[0] is the constant term, so the array length sets
            // the degree.
            for (int x = 0; x < a.Length; x++)
            {
                MillivoltTot_S_TMP += a[x] * (Math.Pow(gradi, x));
            }
            if (type == 21)
            {
                // For code 21 from 0 °C up, adds the term Kg_3[0]·exp(Kg_3[1]·(gradi − Kg_3[2])²)
                // to the polynomial.
                if (gradi >= 0)
                    MillivoltTot_S_TMP += Table_RTD.Kg_3[0] * (Math.Exp(Table_RTD.Kg_3[1] * (Math.Pow(gradi - Table_RTD.Kg_3[2], 2))));
            }

            // Subtracts the cold-junction millivolts. Both public entry points pass 0, which
            // yields the absolute value.
            MillivoltTot_S_TMP -= CJ;
            return (float)MillivoltTot_S_TMP;
        }
        /// <summary>
        /// Callendar–Van Dusen form with R0 = fltTcRtd_g_tmp: R0·(1 + A·t + B·t² + C·(t−100)·t³)
        /// below 0 °C, and only the quadratic part from 0 °C up.
        /// </summary>
        static float MyTcRtd_g_PT(int type, float gradi, float fltTcRtd_g_tmp)
        {
            double fltTcRtd_g_ret;

            if (gradi < 0)
            {
                fltTcRtd_g_ret = fltTcRtd_g_tmp *
                                        (1 + Table_RTD.gPT[0] * gradi + Table_RTD.gPT[1] * Math.Pow( gradi, 2)
                                        + Table_RTD.gPT[2] * ((gradi - 100)) * Math.Pow( gradi, 3));
            }
            else
            {
                fltTcRtd_g_ret = fltTcRtd_g_tmp *
                                        (1 + Table_RTD.gPT[0] * gradi + Table_RTD.gPT[1] * Math.Pow( gradi, 2));
            }

            return (float)fltTcRtd_g_ret;
        }

        /// <summary>
        /// Below 0 °C, a t·(t+6.7) term and a cubic term are added to the linear law. From 0 °C up,
        /// the result is R0·(1 + gCU[0]·t).
        /// </summary>
        static float MyTcRtd_g_CU(int type, float gradi, float fltTcRtd_g_tmp)
        {
            double fltTcRtd_g_ret;

            if (gradi < 0)
            {
                fltTcRtd_g_ret = (fltTcRtd_g_tmp *
                                                (1 + Table_RTD.gCU[0] * gradi + Table_RTD.gCU[1] * gradi * (gradi + 6.7)
                                                + Table_RTD.gCU[2] * Math.Pow( gradi, 3)));
            }
            else
            {
                fltTcRtd_g_ret = fltTcRtd_g_tmp *
                                        (1 + Table_RTD.gCU[0] * gradi);
            }
            return (float)fltTcRtd_g_ret;
        }

        /// <summary>
        /// One formula on both sides of 0 °C, with terms in t, t², t⁴ and t⁶.
        /// </summary>
        static float MyTcRtd_g_NI(int type, float gradi, float fltTcRtd_g_tmp)
        {
            return (float)(fltTcRtd_g_tmp * (1 + Table_RTD.gNI[0] * gradi +
                                                    Table_RTD.gNI[1] * Math.Pow( gradi, 2) +
                                                    Table_RTD.gNI[2] * Math.Pow( gradi, 4) +
                                                    Table_RTD.gNI[3] * Math.Pow( gradi, 6)));
        }

        /// <summary>
        /// Plain cubic, with gNI_120 holding the t, t² and t³ coefficients.
        /// </summary>
        static float MyTcRtd_g_NI_120(int type, float gradi, float fltTcRtd_g_tmp)
        {
            return (float)(fltTcRtd_g_tmp * (1 + Table_RTD.gNI_120[0] * gradi +
                                                Table_RTD.gNI_120[1] * Math.Pow( gradi, 2) +
                                                Table_RTD.gNI_120[2] * Math.Pow( gradi, 3)));
        }

        /// <summary>
        /// Maps val linearly so that Min1 → Min2 and Max1 → Max2; note the argument order. Slope is
        /// (Max2−Min2)/(Max1−Min1) and offset is Max2 − slope·Max1. Example, 0..100 onto 4..20 with
        /// val 50: slope 0.16, offset 4, result 12.
        /// </summary>
        public static float Percent(double Min1, double Min2, double Max1, double Max2, float val)
        {
            float listDptVal = (float)((Max2 - Min2) / (Max1 - Min1));
            float listDptVal1 = (float)(Max2 - listDptVal * Max1);
            return ((listDptVal * val) + listDptVal1);
        }

        /// <summary>
        /// Inverse of Percent with the same arguments, computing (val − offset)/slope; 12 in the
        /// example above returns 50.
        /// </summary>
        public static float UnPercent(double Min1, double Min2, double Max1, double Max2, float val)
        {
            float listDptVal = (float)((Max2 - Min2) / (Max1 - Min1));
            float listDptVal1 = (float)(Max2 - listDptVal * Max1);
            return ((val - listDptVal1) / listDptVal);
        }

        /// <summary>
        /// Reciprocal, so 50 gives 0.02; under float division, 0 gives infinity rather than an
        /// exception.
        /// </summary>
        public static float PercentFrequency(float val)
        {
            return (1.0f / val);
        }
    }
}
