namespace Brimeto.Brasatec.Interfaces.Power
{
    public enum PowerSourceType
    {
        External = 0,
        GnssBase = 1,
        Internal = 2,
        Radio = 3,
    }
}
