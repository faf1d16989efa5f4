namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public enum TargetMode
    {
        Cateye = 0,
        Foil = 1,
        Prism = 2,
    }
}
