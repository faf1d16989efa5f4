namespace Brimeto.Brasatec.Interfaces.TotalStation.InstrumentAccuracies
{
    public interface IInstrumentAccuracyTotalStation : Brimeto.Brasatec.Interfaces.InstrumentAccuracies.IInstrumentAccuracy
    {
        double EDMAccuracyAdditionConstant { get; }

        double EDMAccuracyScaleFactor { get; }

        double HorizontalAngleAccuracy { get; }

        double VerticalAngleAccuracy { get; }
    }
}
