namespace Brimeto.Brasatec.Interfaces.TotalStation.Corrections
{
    public interface ITrunnionAxisError
    {
        double Angle { get; set; }
    }
}
