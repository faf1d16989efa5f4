namespace Brimeto.Brasatec.Interfaces.Files
{
    public interface IFolderInfo
    {
    }
}
