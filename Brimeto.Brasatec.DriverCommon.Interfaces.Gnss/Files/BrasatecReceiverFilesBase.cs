using System;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Files
{
    /// <summary>
    /// Base implementation of the brasatec receiver files interface.
    /// </summary>
    public abstract class BrasatecReceiverFilesBase : IBrasatecReceiverFiles
    {
        /// <summary>
        /// Get interface type.
        /// </summary>
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            get { return Brimeto.Brasatec.Interfaces.Gnss.InterfaceTypeGnss.ReceiverFiles; }
        }

        public abstract event EventHandler<FileImportProgressEventArgs> FileImportProgress;

        public abstract event EventHandler<DeleteFilesProgressEventArgs> DeleteFilesProgress;

        public abstract void ImportFile(IReceiverFileInfo srcFileInfo, string destFolderPath);

        public abstract void CancelImport();

        public abstract void DeleteFile(IReceiverFileInfo receiverFileInfo);

        public abstract ReceiverFileListContainer ReadFileList();

        public abstract void DeleteAllFiles();

        public abstract void CancelDeleteAllFiles();
    }
}
