using System;

namespace Brimeto.Brasatec.Interfaces.Files
{
    public interface IFileInfo
    {
        DateTime Created { get; set; }

        bool Locked { get; set; }

        string Name { get; set; }

        string Path { get; set; }

        uint Size { get; set; }

        Brimeto.Brasatec.Interfaces.Files.FileType Type { get; set; }
    }
}
