namespace Brimeto.Brasatec.Interfaces.Files
{
    /// <summary>
    /// Kind of a file on the instrument.
    /// </summary>
    public enum FileType
    {
    }
}
