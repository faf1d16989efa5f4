namespace DeviceMessages;

/// <summary>
/// Fourteen independent flags, all false by default.
/// </summary>
internal class FlagSet
{
    public bool FirstFlag;

    public bool SecondFlag;

    public bool ThirdFlag;

    public bool FourthFlag;

    public bool FifthFlag;

    public bool SixthFlag;

    public bool SeventhFlag;

    public bool EighthFlag;

    public bool NinthFlag;

    public bool TenthFlag;

    public bool EleventhFlag;

    public bool TwelfthFlag;

    public bool ThirteenthFlag;

    public bool FourteenthFlag;
}
