namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public enum SearchParameterType
    {
        AbsoluteAngles = 0,
        HorizontalAngle = 1,
        Mode = 2,
        RelativeAngles = 3,
        SearchMode = 4,
        TargetMode = 5,
        View = 6,
    }
}
