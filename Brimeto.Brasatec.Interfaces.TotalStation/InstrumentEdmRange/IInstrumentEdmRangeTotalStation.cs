namespace Brimeto.Brasatec.Interfaces.TotalStation.InstrumentEdmRange
{
    public interface IInstrumentEdmRangeTotalStation : Brimeto.Brasatec.Interfaces.InstrumentEdmRange.IInstrumentEdmRange
    {
        double EdmRangeMaximum { get; }

        double EdmRangeMinimum { get; }
    }
}
