using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles
{
    /// <summary>The files on the receiver and its free memory, read together.</summary>
    public class ReceiverFileListContainer
    {
        public ReceiverFileListContainer(IEnumerable<IReceiverFileInfo> files, ulong availableMemory)
        {
            Files = files;
            AvailableMemory = availableMemory;
        }

        public IEnumerable<IReceiverFileInfo> Files { get; private set; }

        public ulong AvailableMemory { get; private set; }
    }

    public class FileImportProgressEventArgs : EventArgs
    {
        public FileImportProgressEventArgs(int progress)
        {
            Progress = progress;
        }

        public int Progress { get; private set; }
    }

    public class DeleteFilesProgressEventArgs : EventArgs
    {
        public DeleteFilesProgressEventArgs(int progress)
        {
            Progress = progress;
        }

        public int Progress { get; private set; }
    }

    /// <summary>Feature that lists, imports and deletes the files on the receiver.</summary>
    public interface IBrasatecReceiverFiles : IBrasatecInterface
    {
        event EventHandler<FileImportProgressEventArgs> FileImportProgress;
        event EventHandler<DeleteFilesProgressEventArgs> DeleteFilesProgress;
        void ImportFile(IReceiverFileInfo srcFileInfo, string destFolderPath);
        void CancelImport();
        void DeleteFile(IReceiverFileInfo receiverFileInfo);
        ReceiverFileListContainer ReadFileList();
        void DeleteAllFiles();
        void CancelDeleteAllFiles();
    }
}
