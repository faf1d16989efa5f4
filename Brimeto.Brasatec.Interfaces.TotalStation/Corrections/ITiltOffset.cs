namespace Brimeto.Brasatec.Interfaces.TotalStation.Corrections
{
    public interface ITiltOffset
    {
        double Sighting { get; }

        double Trunnion { get; }
    }
}
