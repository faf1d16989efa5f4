using System;
using Brimeto.Brasatec.Interfaces.Files;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// Progress (0 to 100) of a long operation, with the file it concerns where there is one.
    /// </summary>
    public class ProgressEventArgs : EventArgs
    {
        public ProgressEventArgs(int progress)
            : this(progress, null)
        {
        }

        public ProgressEventArgs(int progress, IFileInfo fileInfo)
        {
            Progress = progress;
            FileInfo = fileInfo;
        }

        public int Progress { get; private set; }

        public IFileInfo FileInfo { get; private set; }
    }
}
