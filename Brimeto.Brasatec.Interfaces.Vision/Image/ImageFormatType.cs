namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public enum ImageFormatType
    {
        Bitmap = 0,
        BitmapFile = 1,
        H264 = 2,
        Jpeg = 3,
        Png = 4,
        RAW = 5,
        RGBA = 6,
        TIFF = 7,

        // Other spellings callers use; each has the value of the member it stands for.
        BMP = Bitmap,
        JPEG = Jpeg,
    }
}
