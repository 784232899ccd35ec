/*
 * Converts raw sensor readings into scaled values by evaluating polynomial tables. Table_RTD holds
 * a lazily built dictionary that maps sensor names to numeric codes, plus the coefficient arrays
 * for each sensor and input range. MV_to_Gradi turns a name into a code, and Manager picks a
 * routine by code range. Each routine chooses an array by comparing the input against fixed
 * breakpoints, then evaluates it with Horner's method. Resistive sensor arrays are stored highest
 * power first and thermocouple arrays lowest power first; the loops that read them run in opposite
 * directions to match. All members are static, and the only shared state is the dictionary and the
 * readonly arrays.
 */
using System.Collections.Generic;

namespace it.dratefen.calibrator.desktop.models.Tables
{
    public class Table_RTD
    {
        /// <summary>
        /// Backing field for ModelKey; it stays null until the first read of that property.
        /// </summary>
        private static Dictionary<string, int> _ModelKey = null;

        public static Dictionary<string, int> ModelKey
        {
            get
            {
                // The dictionary is built on the first read of ModelKey, and every later read
                // returns the same instance. Codes fall into bands: 0 to 5 for non-temperature
                // inputs, 10 for the cold junction, 20 to 28 for thermocouples and 40 to 60 for
                // resistive sensors, in runs of three wiring variants. Several names share a code,
                // for example every passive current name maps to 0 and both Frequency and
                // PulseTrain map to 5, so a code cannot be mapped back to one name.
                if (_ModelKey == null)
                {
                    _ModelKey = new Dictionary<string, int>(){
                        { "MeasurePassiveCurrent", 0 },
                        { "MeasureActiveCurrent", 1 },
                        { "GenerationPassiveCurrent", 0 },
                        { "GenerationActiveCurrent", 1 },
                        { "MeasurePassiveCurrent420", 0 },
                        { "MeasureActiveCurrent420", 1 },
                        { "GenerationPassiveCurrent420", 0 },
                        { "GenerationActiveCurrent420", 1 },
                        { "VoltageHi", 2 },
                        { "VoltageLow", 3 },
                        { "LoadCell", 4 },
                        { "ColdJunction", 10 },
                        { "ThermocoupleJ", 20 },
                        { "ThermocoupleK", 21 },
                        { "ThermocoupleT", 22 },
                        { "ThermocoupleE", 23 },
                        { "ThermocoupleN", 24 },
                        { "ThermocoupleR", 25 },
                        { "ThermocoupleS", 26 },
                        { "ThermocoupleB", 27 },
                        { "ThermocoupleL", 28 },
                        { "Pt100_2W", 40 },
                        { "Pt100_3W", 41 },
                        { "Pt100_4W", 42 },
                        { "Pt500_2W", 43 },
                        { "Pt500_3W", 44 },
                        { "Pt500_4W", 45 },
                        { "Pt1000_2W", 46 },
                        { "Pt1000_3W", 47 },
                        { "Pt1000_4W", 48 },
                        { "Cu50_2W", 49 },
                        { "Cu50_3W", 50 },
                        { "Cu50_4W", 51 },
                        { "Cu100_2W", 52 },
                        { "Cu100_3W", 53 },
                        { "Cu100_4W", 54 },
                        { "Ni100_2W", 55 },
                        { "Ni100_3W", 56 },
                        { "Ni100_4W", 57 },
                        { "Ni120_2W", 58 },
                        { "Ni120_3W", 59 },
                        { "Ni120_4W", 60 },
                        { "Frequency", 5 },
                        { "PulseTrain", 5 }
                    };
                }
                return _ModelKey;
            }
        }
        public Table_RTD()
        {
        }

        //PT100
        public static readonly double[] mPT100_1 = { -5.85982607563096e-06, 0.00251764660000000, 2.2276178995, -242.090248048200 };
        /// <summary>
        /// The mPT100, mPT500 and mPT1000 arrays each hold four cubic coefficients, highest power
        /// first, for the forward Horner loops in MV_to_Gradi. The _1/_2/_3 suffix is the input
        /// range chosen there; for PT100, _1 covers inputs below 100, _2 covers 100 up to but not
        /// including 230, and _3 covers the rest.
        /// </summary>
        public static readonly double[] mPT100_2 = { 9.53220615705921e-07, 0.00066157780, 2.398335365, -247.406375257400 };
        public static readonly double[] mPT100_3 = { 1.93724558232795e-06, -7.07422198338245e-05, 2.5826133466, -263.042632715300 };

        /// <summary>
        /// Used for inputs below 500, from 500 up to but not including 1149, and from 1149 upward.
        /// </summary>
        public static readonly double[] mPT500_1 = { -4.68786086050471e-08, 0.0001007059, 0.44552357999, -242.090248048200 };
        public static readonly double[] mPT500_2 = { 7.62576492656525e-09, 2.64631135165643e-05, 0.479667073, -247.406375257400 };
        public static readonly double[] mPT500_3 = { 1.54979646586138e-08, -2.82968879330551e-06, 0.51652266930000000, -263.042632715300 };

        /// <summary>
        /// Used for inputs below 1000, from 1000 up to but not including 2297, and from 2297
        /// upward.
        /// </summary>
        public static readonly double[] mPT1000_1 = { -5.85982607563089e-09, 2.51764661781551e-05, .222761790000000, -242.090248048200 };
        public static readonly double[] mPT1000_2 = { 9.53e-10, 6.61577837914107e-06, .239833536500000, -247.406375257400 };
        public static readonly double[] mPT1000_3 = { 1.93724558232657e-09, -7.07422198324989e-07, .258261334700000, -263.042632715300 };

        //CU50
        public static readonly double[] mCU50_1 = { -1.09763535365811e-05, 0.00495244660000000, 4.2657044906, -224.291813841600 };
        /// <summary>
        /// Applies from 50 upward. Its two leading coefficients are around 1e-18 and 1e-16, so in
        /// practice it is the linear term 4.6728971963·x minus 233.6448598131.
        /// </summary>
        public static readonly double[] mCU50_2 = { -3.58364206572791e-18, 7.87658220354629e-16, 4.6728971963, -233.644859813100 };
        //CU100
        public static readonly double[] mCU100_1 = { -1.372e-06, 0.0012381117, 2.1328522453, -224.291813841600 };
        /// <summary>
        /// Applies from 100 upward and, like the CU50 upper range, is effectively linear.
        /// </summary>
        public static readonly double[] mCU100_2 = { -4.47955258215989e-19, 1.96914555088657e-16, 2.3364485981, -233.644859813100 };
        //NI100
        public static readonly double[] mNI100 = { -6.73918553776235e-13, 8.32536187689097e-10, -4.25254391883372e-07, 0.000117746400000000, -0.0211971851, 3.8561602970, -256.510469598400 };

        //NI120
        public static readonly double[] mNI120 = { -5.13464444067e-14, 8.6966295586e-11, -6.42626855226920e-08, 2.79500204476900e-05, -0.00854686128761600, 2.62286817584674, -228.651050179845 };

        public static readonly double[] gPT = { 0.0039083, -0.000000577500, -0.000000000004183 };
        public static readonly double[] gCU = { 0.004280000, -0.000000620320, 0.000000000851540 };
        public static readonly double[] gNI = { 0.0054850, 0.000006650000, 0.000000000028050, 2.111e-17 };
        public static readonly double[] gNI_120 = { 0.005880, 0.000007872, 0.00000000471 };

        //Termoc
        public static readonly double[] Jn_1 = { 0, 19.528268, -1.2286185, -1.0752178, -0.59086933, -0.17256713, -0.028131513, -0.0023963370, -0.000083823321 };
        /// <summary>
        /// The thermocouple arrays named with n (Jn_1, Kn_2 and so on) are stored lowest power
        /// first and are read by the reverse Horner loop in MyTcRtd_m_gr_TC. For J, _1 is used when
        /// the compensated sum scaled by 1000 is below 0, _3 when it is above 42919, and _2
        /// otherwise. Arrays whose first entry is 0 return exactly 0 for a zero sum.
        /// </summary>
        public static readonly double[] Jn_2 = { 0, 19.78425, -0.2001204, 0.01036969, -0.0002549687, 0.000003585153, -0.00000005344285, 0.000000000509989 };
        public static readonly double[] Jn_3 = { -3113.58187, 300.543684, -9.9477323, 0.170276630000000, -0.00143033468, 0.0000047388608400000 };

        /// <summary>
        /// K ranges: below 0, above 20644, and _2 for everything in between, both ends included.
        /// </summary>
        public static readonly double[] Kn_1 = { 0, 25.173462, -1.1662878, -1.0833638, -0.89773540000000, -0.37342377, -0.086632643, -0.010450598, -0.00051920577 };
        public static readonly double[] Kn_2 = { 0, 25.08355, 0.0786010600000000, -0.2503131, 0.0831527000000000, -0.0122803400000000, 0.000980403600000000, -0.0000441303, 0.000001057734, -0.00000001052755 };
        public static readonly double[] Kn_3 = { -131.8058, 48.30222, -1.646031, 0.05464731, -0.00096507150000000, 0.00000880219300000000, -3.11081e-08 };

        /// <summary>
        /// Type T has only two ranges, split at 0.
        /// </summary>
        public static readonly double[] Tn_1 = { 0, 25.949192, -0.21316967, 0.79018692, 0.42527777, 0.13304473, 0.020241446, 0.0012668171 };
        public static readonly double[] Tn_2 = { 0, 25.928, -0.7602961, 0.04637791, -0.002165394, 0.00006048144, -0.0000007293422 };

        /// <summary>
        /// Type E also splits at 0; its upper-range array has ten coefficients.
        /// </summary>
        public static readonly double[] En_1 = { 0, 16.977288, -0.4351497, -0.15859697, -0.09250287100000000, -0.026084314, -0.0041360199, -0.0003403403, -0.0000115648900000000 };
        public static readonly double[] En_2 = { 0, 17.0570350000000, -0.23301759, 0.00654355850000000, -0.0000735627490000000, -0.00000178960010000000, 0.000000084036165, -0.000000001373587900000, 0.00000000001062982300000, -0.00000000000003244708700 };

        /// <summary>
        /// N ranges: below 0, above 20613, and _2 in between.
        /// </summary>
        public static readonly double[] Nn_1 = { 0, 38.436847, 1.1010485, 5.2229312, 7.2060525, 5.8488586, 2.7754916, 0.7707516600000000, 0.11582665, 0.0073138868 };
        public static readonly double[] Nn_2 = { 0, 38.6896, -1.08267, 0.0470205000000000, -0.00000212169000000000, -0.000117272, 0.0000053928, -0.0000000798156 };
        public static readonly double[] Nn_3 = { 19.72485, 33.00943, -0.3915159, 0.009855391, -0.0001274371, 0.0000007767022 };

        /// <summary>
        /// R uses four ranges: below 1923, then _2 up to 11361, _3 above 11361 up to 19739, and _4
        /// above 19739. The last three do not start with 0, so a zero sum would not map to 0 if it
        /// reached them.
        /// </summary>
        public static readonly double[] Rn_1 = { 0, 188.9138, -93.83529, 130.68619, -227.0358, 351.45659, -389.539, 282.39471, -126.07281, 31.353611, -3.3187769 };
        public static readonly double[] Rn_2 = { 13.34584505, 147.2644573, -18.44024844, 4.031129726, -0.6249428360000000, 0.064684120460000000, -0.0044587504260000000, 0.000199471014900000, -0.000005313401790000, 0.000000064819762170 };
        public static readonly double[] Rn_3 = { -81.99599416, 155.3962042, -8.342197663, 0.4279433549, -0.01191577910, 0.0001492290091 };
        public static readonly double[] Rn_4 = { 34061.77836, -7023.729171, 558.2903813, -19.52394635, 0.2560740231 };

        /// <summary>
        /// S mirrors R with breakpoints 1874, 10332 and 17536.
        /// </summary>
        public static readonly double[] Sn_1 = { 0, 184.94946, -80.0504062, 102.23743, -152.248592, 188.821343, -159.085941, 82.302788, -23.4181944, 2.7978626 };
        public static readonly double[] Sn_2 = { 12.91507177, 146.6298863, -15.34713402, 3.145945973, -0.4163257839, 0.03187963771, -0.0012916375, 0.00002183475087, -0.0000001447379511, 0.000000008211272125 };
        public static readonly double[] Sn_3 = { -80.87801117, 162.1573104, -8.53686945300, 0.4719686976, -0.01441693666, 0.000208161889 };
        public static readonly double[] Sn_4 = { 53338.75126, -12358.92298, 1092.657613, -42.65693686, 0.624720542 };

        /// <summary>
        /// B splits at 2431, and neither array starts with 0.
        /// </summary>
        public static readonly double[] Bn_1 = { 98.423321, 699.715, -847.65304, 1005.2644, -833.45952, 455.08542, -155.23037, 29.88675, -2.474286 };
        public static readonly double[] Bn_2 = { 213.15071, 285.10504, -52.742887, 9.9160804, -1.2965303, 0.1119587, -0.0060625199, 0.00018661696, -0.0000024878585 };

        /// <summary>
        /// L splits at 0, and both arrays carry small constant terms.
        /// </summary>
        public static readonly double[] Ln_1 = { 0.00011573067, 15.884573, 0.040458554, 0.3170064, 0.1666128, 0.051946958, 0.0095288883, 0.0010301283, 0.000060654431, 0.0000015131878 };
        public static readonly double[] Ln_2 = { 0.0072069422, 15.775525, -0.2261183, 0.0094286756, -0.00035394655, 0.000010050886, -0.00000019323678, 0.0000000023816891, -0.000000000017130654, 0.000000000000054857331 };
        /// <summary>
        /// The tNTC_TC arrays each hold four coefficients, highest power first, one per
        /// thermocouple code 20 to 28. They are read by MyTcRtd_m_mV_CJ, whose loop reads exactly
        /// four entries.
        /// </summary>
        public static readonly double[] tNTC_TC_J = { -0.00000000253648057155974, 0.00000882866444491714, -0.0124982605, 7.877262758800000 };
        public static readonly double[] tNTC_TC_K = { -0.00000000192589288565140, 0.00000669227531677213, -0.00953802710000000, 6.08485717110000 };
        public static readonly double[] tNTC_TC_T = { -0.00000000212070893947169, 0.00000752205720054875, -0.0106148443, 6.49983328870000 };
        public static readonly double[] tNTC_TC_E = { -0.00000000309997268847600, 0.0000109041054622110, -0.0153970724, 9.537887717900000 };
        public static readonly double[] tNTC_TC_N = { -0.00000000138668905010078, 0.00000484900000000000, -0.00679758560000000, 4.19340506060000 };
        public static readonly double[] tNTC_TC_R = { -0.000000000315886732503503, 0.00000115884987212193, -0.0016586582, 0.9962948236 };
        public static readonly double[] tNTC_TC_S = { -0.000000000313684576076957, 0.00000114291023402666, -0.0016349103, 0.9894608021000000 };
        public static readonly double[] tNTC_TC_B = { -0.0000000000625301720506623, 0.000000213000000000000, -0.00023284570000000, 0.080188021700000 };
        public static readonly double[] tNTC_TC_L = { -0.00000000335015160314864, 0.0000118052518201945, -0.0167014546, 10.3541380689 };

        public static readonly double[] Jg_1 = { 0, 0.050381187815, 3.047583693e-05, -8.568106572e-08, 1.3228195295e-10, -1.7052958337e-13, 2.0948090697e-16, -1.2538395336e-19, 1.5631725697e-23 };
        public static readonly double[] Jg_2 = { 296.45625681, -1.4976127786, 0.0031787103924, -3.1847686701e-06, 1.5720819004e-09, -3.0691369056e-13 };

        public static readonly double[] Kg_1 = { 0, 0.039450128025, 2.3622373598e-05, -3.2858906784e-07, -4.9904828777e-09, -6.7509059173e-11, -5.7410327428e-13, -3.1088872894e-15, -1.0451609365e-17, -1.9889266878e-20, -1.6322697486e-23 };
        public static readonly double[] Kg_2 = { -0.017600413686, 0.038921204975, 1.8558770032e-05, -9.9457592874e-08, 3.1840945719e-10, -5.6072844889e-13, 5.6075059059e-16, -3.2020720003e-19, 9.7151147152e-23, -1.2104721275e-26 };
        public static readonly double[] Kg_3 = { 0.1185976, -0.0001183432, 126.9686 };

        public static readonly double[] Tg_1 = { 0, 0.038748106364, 4.4194434347e-05, 1.1844323105e-07, 2.0032973554e-08, 9.0138019559e-10, 2.2651156593e-11, 3.6071154205e-13, 3.8493939883e-15, 2.8213521925e-17, 1.4251594779e-19, 4.8768662286e-22, 1.079553927e-24, 1.3945027062e-27, 7.9795153927e-31 };
        public static readonly double[] Tg_2 = { 0, 0.038748106364, 3.329222788e-05, 2.0618243404e-07, -2.1882256846e-09, 1.0996880928e-11, -3.0815758772e-14, 4.547913529e-17, -2.7512901673e-20 };

        public static readonly double[] Eg_1 = { 0, 0.058665508708, 4.5410977124e-05, -7.7998048686e-07, -2.5800160843e-08, -5.9452583057e-10, -9.3214058667e-12, -1.0287605534e-13, -8.0370123621e-16, -4.3979497391e-18, -1.6414776355e-20, -3.9673619516e-23, -5.5827328721e-26, -3.4657842013e-29 };
        public static readonly double[] Eg_2 = { 0, 0.05866550871, 4.5032275582e-05, 2.8908407212e-08, -3.3056896652e-10, 6.502440327e-13, -1.9197495504e-16, -1.2536600497e-18, 2.1489217569e-21, -1.4388041782e-24, 3.5960899481e-28 };

        public static readonly double[] Ng_1 = { 0, 0.026159105962, 1.0957484228e-05, -9.3841111554e-08, -4.6412039759e-11, -2.6303357716e-12, -2.2653438003e-14, -7.6089300791e-17, -9.3419667835e-20 };
        public static readonly double[] Ng_2 = { 0, 0.025929394601, 1.571014188e-05, 4.3825627237e-08, -2.5261169794e-10, 6.4311819339e-13, -1.0063471519e-15, 9.9745338992e-19, -6.0863245607e-22, 2.0849229339e-25, -3.0682196151e-29 };

        public static readonly double[] Rg_1 = { 0, 0.00528961729765, 1.39166589782e-05, -2.38855693017e-08, 3.56916001063e-11, -4.62347666298e-14, 5.00777441034e-17, -3.73105886191e-20, 1.57716482367e-23, -2.81038625251e-27 };
        public static readonly double[] Rg_2 = { 2.95157925316, -0.00252061251332, 1.59564501865e-05, -7.64085947576e-09, 2.05305291024e-12, -2.93359668173e-16 };
        public static readonly double[] Rg_3 = { 152.232118209, -0.268819888545, 0.000171280280471, -3.45895706453e-08, -9.34633971046e-15 };

        public static readonly double[] Sg_1 = { 0, 0.00540313308631, 1.2593428974e-05, -2.32477968689e-08, 3.22028823036e-11, -3.31465196389e-14, 2.55744251786e-17, -1.25068871393e-20, 2.71443176145e-24 };
        public static readonly double[] Sg_2 = { 1.32900444085, 0.00334509311344, 6.54805192818e-06, -1.64856259209e-09, 1.29989605174e-14 };
        public static readonly double[] Sg_3 = { 146.628232636, -0.258430516752, 0.000163693574641, -3.30439046987e-08, -9.43223690612e-15 };

        public static readonly double[] Bg_1 = { 0, -0.00024650818346, 5.9040421171e-06, -1.3257931636e-09, 1.5668291901e-12, -1.694452924e-15, 6.2990347094e-19 };
        public static readonly double[] Bg_2 = { -3.8938168621, 0.02857174747, -8.4885104785e-05, 1.5785280164e-07, -1.6835344864e-10, 1.1109794013e-13, -4.4515431033e-17, 9.8975640821e-21, -9.3791330289e-25 };

        public static readonly double[] Lg_1 = { -5.8952244e-05, 0.063391502, 6.7592964e-05, 2.0672566e-07, 5.5720884e-09, 5.713386e-11, 3.2995593e-13, 9.923242e-16, 1.2079584e-18 };
        public static readonly double[] Lg_2 = { -1.8656953e-05, 0.063310975, 6.0153091e-05, -8.0073134e-08, 9.6946071e-11, -3.6047289e-14, -2.4694775e-16, 4.2880341e-19, -2.0725297e-22 };
    }

    /// <summary>
    /// Stateless static converters that read only Table_RTD's arrays and dictionary.
    /// </summary>
    public class MV_to_Gradi
    {
        /// <summary>
        /// Looks up the model code, so an unknown type name throws KeyNotFoundException.
        /// </summary>
        public static float GetScaledMeasure(string type, float mV, float mVCJ)
        {
            // After the name is resolved, Manager dispatches on the code. mVCJ affects only the
            // thermocouple codes 20 to 39.
            var model = Table_RTD.ModelKey[type];
            return Manager(model, mV, mVCJ);
        }

        /// <summary>
        /// Picks a conversion by code range. Codes 40 and up go to the resistive-sensor routines,
        /// 20 to 39 to the thermocouple routine, and 10 to 19 return the input unchanged. Codes
        /// below 10, such as the current, voltage, load-cell and frequency entries, return 0.
        /// </summary>
        public static float Manager(int type, float mV, float mVCJ)
        {
            float value_scaled = .0f;

            if (type >= 40)
            {
                // Dividing by 3 folds the three wiring variants of one sensor into one case. For
                // example, Pt500_3W is code 44, (44-40)/3 = 1 gives PT500, and Ni120_4W is code
                // 60, (60-40)/3 = 6 gives NI120.
                switch ((type - 40) / 3)
                {
                    case 0:
                        {
                            value_scaled = MyTcRtd_m_PT100(mV);
                            break;
                        }
                    case 1:
                        {
                            value_scaled = MyTcRtd_m_PT500(mV);
                            break;
                        }
                    case 2:
                        {
                            value_scaled = MyTcRtd_m_PT1000(mV);
                            break;
                        }
                    case 3:
                        {
                            value_scaled = MyTcRtd_m_CU50(mV);
                            break;
                        }
                    case 4:
                        {
                            value_scaled = MyTcRtd_m_CU100(mV);
                            break;
                        }
                    case 5:
                        {
                            value_scaled = MyTcRtd_m_NI100(mV);
                            break;
                        }
                    case 6:
                        {
                            value_scaled = MyTcRtd_m_NI120(mV);
                            break;
                        }
                    // Codes 61 and above match no case and leave the result at 0.
                    default:
                        break;
                }
            }
            else
            {
                if (type >= 20)
                {
                    // Codes 29 to 39 also arrive here, but only 20 to 28 select a table inside
                    // that routine.
                    value_scaled = MyTcRtd_m_gr_TC(type, mV, mVCJ);
                }
                else if (type >= 10)
                {
                    // Code 10 (ColdJunction) is returned as read, with no scaling.
                    value_scaled = mV;
                }
            }
            return value_scaled;
        }

        /// <summary>
        /// Chooses one of three cubic tables by input range, then evaluates the cubic. For example,
        /// an input of exactly 100 is not below 100, so it takes mPT100_2, and 0.95322 + 6.61578 +
        /// 239.83354 - 247.40638 gives about -0.0038.
        /// </summary>
        private static float MyTcRtd_m_PT100(float mV)
        {
            double new_mV;
            double[] coefficiente_pol;

            if (mV < 100)
            {
                coefficiente_pol = Table_RTD.mPT100_1;
            }
            else if (mV < 230)
            {
                coefficiente_pol = Table_RTD.mPT100_2;
            }
            else
            {
                coefficiente_pol = Table_RTD.mPT100_3;
            }

            // Starting from 0 and multiplying before each add builds c0·x³ + c1·x² + c2·x + c3
            // from a four-entry array, which is why these arrays are stored highest power first.
            // The sum is kept in double and narrowed to float only on return.
            new_mV = 0;
            for (int i = 0; i < coefficiente_pol.Length; i++)
            {
                new_mV *= mV;
                new_mV += coefficiente_pol[i];
            }

            return ((float)new_mV);
        }

        /// <summary>
        /// Same scheme as PT100, with breakpoints 500 and 1149.
        /// </summary>
        private static float MyTcRtd_m_PT500(float mV)
        {
            double new_mV;
            double[] coefficiente_pol;

            if (mV < 500)
            {
                coefficiente_pol = Table_RTD.mPT500_1;
            }
            else if (mV < 1149)
            {
                coefficiente_pol = Table_RTD.mPT500_2;
            }
            else
            {
                coefficiente_pol = Table_RTD.mPT500_3;
            }

            new_mV = 0;
            for (int i = 0; i < coefficiente_pol.Length; i++)
            {
                new_mV *= mV;
                new_mV += coefficiente_pol[i];
            }

            return ((float)new_mV);
        }

        /// <summary>
        /// Same scheme as PT100, with breakpoints 1000 and 2297.
        /// </summary>
        private static float MyTcRtd_m_PT1000(float mV)
        {
            double new_mV;
            double[] coefficiente_pol;

            if (mV < 1000)
            {
                coefficiente_pol = Table_RTD.mPT1000_1;
            }
            else if (mV < 2297)
            {
                coefficiente_pol = Table_RTD.mPT1000_2;
            }
            else
            {
                coefficiente_pol = Table_RTD.mPT1000_3;
            }

            new_mV = 0;
            for (int i = 0; i < coefficiente_pol.Length; i++)
            {
                new_mV *= mV;
                new_mV += coefficiente_pol[i];
            }

            return ((float)new_mV);
        }

        /// <summary>
        /// Two ranges split at 50; from 50 upward the nearly linear table applies.
        /// </summary>
        private static float MyTcRtd_m_CU50(float mV)
        {
            double new_mV;
            double[] coefficiente_pol;

            if (mV < 50)
            {
                coefficiente_pol = Table_RTD.mCU50_1;
            }
            else
            {
                coefficiente_pol = Table_RTD.mCU50_2;
            }

            new_mV = 0;
            for (int i = 0; i < coefficiente_pol.Length; i++)
            {
                new_mV *= mV;
                new_mV += coefficiente_pol[i];
            }

            return ((float)new_mV);
        }

        /// <summary>
        /// Two ranges split at 100; from 100 upward the nearly linear table applies.
        /// </summary>
        private static float MyTcRtd_m_CU100(float mV)
        {
            double new_mV;
            double[] coefficiente_pol;

            if (mV < 100)
            {
                coefficiente_pol = Table_RTD.mCU100_1;
            }
            else
            {
                coefficiente_pol = Table_RTD.mCU100_2;
            }

            new_mV = 0;
            for (int i = 0; i < coefficiente_pol.Length; i++)
            {
                new_mV *= mV;
                new_mV += coefficiente_pol[i];
            }

            return ((float)new_mV);
        }

        /// <summary>
        /// No range selection: the single seven-coefficient table gives a sixth-degree polynomial.
        /// </summary>
        private static float MyTcRtd_m_NI100(float mV)
        {
            double new_mV;
            double[] coefficiente_pol;


            coefficiente_pol = Table_RTD.mNI100;


            new_mV = 0;
            for (int i = 0; i < coefficiente_pol.Length; i++)
            {
                new_mV *= mV;
                new_mV += coefficiente_pol[i];
            }

            return ((float)new_mV);
        }

        /// <summary>
        /// Same single-table evaluation as NI100, using the NI120 coefficients.
        /// </summary>
        private static float MyTcRtd_m_NI120(float mV)
        {
            double new_mV;
            double[] coefficiente_pol;


            coefficiente_pol = Table_RTD.mNI120;


            new_mV = 0;
            for (int i = 0; i < coefficiente_pol.Length; i++)
            {
                new_mV *= mV;
                new_mV += coefficiente_pol[i];
            }

            return ((float)new_mV);
        }

        /// <summary>
        /// Public entry for thermocouples by name. It passes 0 as the cold-junction term, so the
        /// reading is converted without compensation. The name must map to a code from 20 to 28; an
        /// unknown name throws KeyNotFoundException from the dictionary.
        /// </summary>
        public static float MyTcRtd_m_gr_TC(string type, float mV)
        {
            return MyTcRtd_m_gr_TC(Table_RTD.ModelKey[type], mV, 0f);
        }

        /// <summary>
        /// Adds the cold-junction term and scales the sum by 1000, chooses a table by comparing the
        /// scaled sum with that type's breakpoints, then divides back by 1000 and evaluates the
        /// table lowest power first.
        /// </summary>
        private static float MyTcRtd_m_gr_TC(int type, float mV, float mVCJ)
        {
            double[] coefficiente_pol = null;
            double new_gr;
            float mVCompensato;
            float mVCold = mVCJ;
            // Compensation has to happen first, because every breakpoint below is written for the
            // scaled sum, not for the raw reading.
            mVCompensato = MyTcRtd_m_mV_TC_CJ(mV, mVCold);
            // Codes 20 to 28 are the only ones that select a table here. Any other code leaves
            // coefficiente_pol null, and the evaluation loop then throws.
            if (type == 20)/*Type 'J' TC*/
            {
                if (mVCompensato < 0)
                {
                    coefficiente_pol = Table_RTD.Jn_1;
                }
                else if (mVCompensato > 42919)
                {
                    coefficiente_pol = Table_RTD.Jn_3;
                }
                else
                {
                    coefficiente_pol = Table_RTD.Jn_2;
                }

            }
            else if (type == 21)/*Type 'K' TC*/
            {
                if (mVCompensato < 0)
                {
                    coefficiente_pol = Table_RTD.Kn_1;
                }
                else if (mVCompensato > 20644)
                {
                    coefficiente_pol = Table_RTD.Kn_3;
                }
                else
                {
                    coefficiente_pol = Table_RTD.Kn_2;
                }
            }
            else if (type == 22)/*Type 'T' TC*/
            {
                if (mVCompensato < 0)
                {
                    coefficiente_pol = Table_RTD.Tn_1;
                }
                else
                {
                    coefficiente_pol = Table_RTD.Tn_2;
                }
            }
            else if (type == 23)/* Type 'E' TC*/
            {
                if (mVCompensato < 0)
                {
                    coefficiente_pol = Table_RTD.En_1;
                }
                else
                {
                    coefficiente_pol = Table_RTD.En_2;
                }
            }
            else if (type == 24)/* Type 'N' TC*/
            {
                if (mVCompensato < 0)
                {
                    coefficiente_pol = Table_RTD.Nn_1;
                }
                else if (mVCompensato > 20613)
                {
                    coefficiente_pol = Table_RTD.Nn_3;
                }
                else
                {
                    coefficiente_pol = Table_RTD.Nn_2;
                }
            }
            else if (type == 25)/* Type 'R' TC*/
            {
                // The upper breakpoint 19739 is tested before 11361, so a sum above both takes
                // Rn_4 rather than Rn_3; the order of these tests decides the range.
                if (mVCompensato < 1923)
                {
                    coefficiente_pol = Table_RTD.Rn_1;
                }
                else if (mVCompensato > 19739)
                {
                    coefficiente_pol = Table_RTD.Rn_4;
                }
                else if (mVCompensato > 11361)
                {
                    coefficiente_pol = Table_RTD.Rn_3;
                }
                else
                {
                    coefficiente_pol = Table_RTD.Rn_2;
                }
            }
            else if (type == 26)/* Type 'S' TC*/
            {
                // Same order of tests as R: 17536 is checked before 10332.
                if (mVCompensato < 1874)
                {
                    coefficiente_pol = Table_RTD.Sn_1;
                }
                else if (mVCompensato > 17536)
                {
                    coefficiente_pol = Table_RTD.Sn_4;
                }
                else if (mVCompensato > 10332)
                {
                    coefficiente_pol = Table_RTD.Sn_3;
                }
                else
                {
                    coefficiente_pol = Table_RTD.Sn_2;
                }
            }
            else if (type == 27)/*Type 'B' TC*/
            {
                if (mVCompensato < 2431)
                {
                    coefficiente_pol = Table_RTD.Bn_1;
                }
                else
                {
                    coefficiente_pol = Table_RTD.Bn_2;
                }
            }
            else if (type == 28)/* Type 'L' TC*/
            {
                if (mVCompensato < 0)
                {
                    coefficiente_pol = Table_RTD.Ln_1;
                }
                else
                {
                    coefficiente_pol = Table_RTD.Ln_2;
                }
            }

            // Undoing the earlier factor of 1000 means the polynomial sees the plain sum mV +
            // mVCJ, while the thresholds were compared in thousandths.
            mVCompensato /= 1000;
            new_gr = 0;
            // Runs from the last index down, giving c0 + c1·x + c2·x² + … for arrays stored lowest
            // power first. For example, type K with mV = 1.0 and mVCJ = 0 gives a scaled sum of
            // 1000, which falls between 0 and 20644 and selects Kn_2. With x = 1 the result is the
            // sum of those coefficients, about 24.98.
            for (int i = coefficiente_pol.Length - 1; i > -1; i--)
            {
                new_gr *= mVCompensato;
                new_gr += coefficiente_pol[i];
            }

            return ((float)new_gr);
        }


        /// <summary>
        /// Picks the four-coefficient cold-junction cubic for a thermocouple code and evaluates it
        /// at mvCJ, highest power first. As in the conversion routine, a code outside 20 to 28
        /// leaves the array null.
        /// </summary>
        private static float MyTcRtd_m_mV_CJ(int type, float mvCJ)
        {
            double[] coefficiente_pol = null;
            if (type == 20)/*Type 'J' TC*/
            {
                coefficiente_pol = Table_RTD.tNTC_TC_J;
            }
            else if (type == 21)/*Type 'K' TC*/
            {
                coefficiente_pol = Table_RTD.tNTC_TC_K;
            }
            else if (type == 22)/*Type 'T' TC*/
            {
                coefficiente_pol = Table_RTD.tNTC_TC_T;
            }
            else if (type == 23)/* Type 'E' TC*/
            {
                coefficiente_pol = Table_RTD.tNTC_TC_E;
            }
            else if (type == 24)/* Type 'N' TC*/
            {
                coefficiente_pol = Table_RTD.tNTC_TC_N;
            }
            else if (type == 25)/* Type 'R' TC*/
            {
                coefficiente_pol = Table_RTD.tNTC_TC_R;
            }
            else if (type == 26)/* Type 'S' TC*/
            {
                coefficiente_pol = Table_RTD.tNTC_TC_S;
            }
            else if (type == 27)/*Type 'B' TC*/
            {
                coefficiente_pol = Table_RTD.tNTC_TC_B;
            }
            else if (type == 28)/* Type 'L' TC*/
            {
                coefficiente_pol = Table_RTD.tNTC_TC_L;
            }

            double new_mvCJ = 0;
            // The bound is fixed at 4, matching the length of every tNTC_TC array.
            for (int i = 0; i < 4; i++)
            {
                new_mvCJ *= mvCJ;
                new_mvCJ += coefficiente_pol[i];
            }

            return ((float)new_mvCJ);
        }

        /// <summary>
        /// Name-based wrapper; an unknown name throws KeyNotFoundException from the dictionary
        /// lookup.
        /// </summary>
        public static float MyTcRtd_m_mV_CJ(string type, float mvCJ)
        {
            return MyTcRtd_m_mV_CJ(Table_RTD.ModelKey[type], mvCJ);
        }

        /// <summary>
        /// Returns the reading plus the cold-junction term, times 1000. For example, 1.5 and 0.5
        /// give 2000, which is the unit the thermocouple breakpoints are compared in.
        /// </summary>
        private static float MyTcRtd_m_mV_TC_CJ(float mV, float tcRtd_m_mV_CJ)
        {
            return (mV + tcRtd_m_mV_CJ) * 1000;

        }
    }
}
