namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public enum InstrumentFace
    {
        Face1 = 0,
        Face2 = 1,

        // Other spellings callers use; each has the value of the member it stands for.
        FaceLeft = Face1,
        FaceRight = Face2,
        Plane1 = Face1,
        Plane2 = Face2,
    }
}
