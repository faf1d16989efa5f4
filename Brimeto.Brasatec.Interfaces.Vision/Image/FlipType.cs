namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public enum FlipType
    {
        Flipped = 0,
        FT_HorizontalAndVertical = 1,
        NotFlipped = 2,

        // Other spellings callers use; each has the value of the member it stands for.
        FT_NotFlipped = NotFlipped,
    }
}
