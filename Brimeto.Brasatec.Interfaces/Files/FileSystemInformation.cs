namespace Brimeto.Brasatec.Interfaces.Files
{
    /// <summary>
    /// Information on the instrument's file system.
    /// </summary>
    public class FileSystemInformation
    {
    }
}
