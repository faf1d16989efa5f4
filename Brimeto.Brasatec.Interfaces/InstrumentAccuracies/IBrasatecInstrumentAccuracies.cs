namespace Brimeto.Brasatec.Interfaces.InstrumentAccuracies
{
    public interface IBrasatecInstrumentAccuracies : IBrasatecInterface
    {
        IInstrumentAccuracy GetAccuracy();
    }
}
