namespace Brimeto.Brasatec.Interfaces.Utilities.Types
{
    public enum FrameType
    {
        Custom = 0,
        Cylindrical = 1,
        Dome = 2,
        Elliptical = 3,
        Full = 4,
        Planar = 5,
        Polygonal = 6,
        Rectangular = 7,
        RectangularComplementary = 8,
        Ring = 9,
        FullHorizontal = 10,
        HalfSphere = 11,
        Long = 12,
        Polygon = 13,
        PolygonalChain = 14,
        RectangularInverted = 15,
        Sector = 16,
        SolidAngle = 17,
        Spherical = 18,
        Zonal = 19,

        // Other spellings callers use; each has the value of the member it stands for.
        FrameDome = Dome,
        FrameFull = Full,
        FramePlanar = Planar,
        FramePoly = Polygonal,
        FrameRect = Rectangular,
        FrameRectComp = RectangularComplementary,
        FrameRing = Ring,
        FT_Dome = Dome,
        FT_Full = Full,
        FT_Planar = Planar,
        FT_Polygonal = Polygonal,
        FT_Rectangular = Rectangular,
        FT_RectangularHorizontalComplementary = RectangularComplementary,
        FT_Ring = Ring,
    }
}
