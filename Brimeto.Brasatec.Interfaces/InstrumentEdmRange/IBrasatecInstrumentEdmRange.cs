namespace Brimeto.Brasatec.Interfaces.InstrumentEdmRange
{
    public interface IBrasatecInstrumentEdmRange : IBrasatecInterface
    {
        IInstrumentEdmRange GetInstrumentEdmRange();
    }
}
