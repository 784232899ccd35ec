/*
 * Checks the temperature conversions both ways: type K at 100 °C gives about 4.096 mV and Pt100 at
 * 100 °C about 138.5 Ω. It also checks the cold-junction helpers and the range and modality
 * look-ups. The precision argument of Assert.Equal compares after rounding to that many decimals.
 */
using it.dratefen.calibrator.desktop.models.Modes;
using it.dratefen.calibrator.desktop.models.Tables;
using Xunit;

public class ConversionTests
{
    [Fact]
    public void ThermocoupleKBothWays()
    {
        float mV = Gradi_to_mV.GetScaledMeasure(Calibrations.THERMOCOUPLE_K, 100f, 0f);
        Assert.Equal(4.096, mV, 2);
        // With precision 0, the inverse only has to round to 100 °C.
        Assert.Equal(100.0, MV_to_Gradi.GetScaledMeasure(Calibrations.THERMOCOUPLE_K, mV, 0f), 0);
    }

    [Fact]
    public void Pt100BothWays()
    {
        float ohm = Gradi_to_mV.GetScaledMeasure(Calibrations.PT100_2W, 100f, 0f);
        // From 100·(1 + A·100 + B·100²) in the Callendar–Van Dusen branch for 0 °C and up.
        Assert.Equal(138.5, ohm, 1);
        Assert.Equal(100.0, MV_to_Gradi.GetScaledMeasure(Calibrations.PT100_2W, ohm, 0f), 0);
    }

    [Fact]
    public void ColdJunctionConvertGoesThroughTheTypeTablesAndTheNtcCurve()
    {
        Assert.Equal(4.096, ColdJunctionConvert.CelsiusToMillivolt(Calibrations.THERMOCOUPLE_K, 100f), 2);
        Assert.Equal(100.0, ColdJunctionConvert.MilliVoltToCelsius(Calibrations.THERMOCOUPLE_K, 4.096f), 0);
        // The overloads without a sensor type go through the NTC curve.
        float ntc = ColdJunctionConvert.CelsiusToMillivolt(30f);
        Assert.Equal(30.0, ColdJunctionConvert.MilliVoltToCelsius(ntc), 1);
    }

    [Fact]
    public void RangesAndModalitiesLookUps()
    {
        Assert.Equal(1372.1, Ranges.List[Calibrations.THERMOCOUPLE_K].Max);
        Assert.Equal(MODE.OFF, Modalities.OFF.Mode);
        Assert.Same(Modalities.OFF, Modalities.Off);
        var tcK = Modalities.List.Find(m => m.Key == Calibrations.THERMOCOUPLE_K && m.Mode == MODE.GENERATION);
        // Type K generation has mode code 106.
        Assert.Equal(106, tcK.Code);
    }
}
