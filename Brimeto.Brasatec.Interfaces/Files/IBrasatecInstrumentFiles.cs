using Brimeto.Brasatec.Interfaces;
using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Files
{
    public interface IBrasatecInstrumentFiles : IBrasatecInterface
    {
        FileSystemInformation FileSystemInformation { get; }


        IAsyncResult BeginCancelCopy(AsyncCallback callback);

        IAsyncResult BeginCancelCopy(AsyncCallback callback, object state);

        IAsyncResult BeginCancelDeleteAllFiles(AsyncCallback callback);

        IAsyncResult BeginCancelDeleteAllFiles(AsyncCallback callback, object state);

        IAsyncResult BeginCancelDownload(IFileInfo srcFileInfo, AsyncCallback callback);

        IAsyncResult BeginCancelDownload(IFileInfo srcFileInfo, AsyncCallback callback, object state);

        IAsyncResult BeginCancelUpload(AsyncCallback callback);

        IAsyncResult BeginCancelUpload(AsyncCallback callback, object state);

        IAsyncResult BeginCopyFile(IFileInfo srcFileInfo, IFileInfo destFileInfo, AsyncCallback callback);

        IAsyncResult BeginCopyFile(IFileInfo srcFileInfo, IFileInfo destFileInfo, AsyncCallback callback, object state);

        IAsyncResult BeginDeleteAllFiles(AsyncCallback callback);

        IAsyncResult BeginDeleteAllFiles(AsyncCallback callback, object state);

        IAsyncResult BeginDeleteFile(IFileInfo fileInfo, AsyncCallback callback);

        IAsyncResult BeginDeleteFile(IFileInfo receiverFileInfo, AsyncCallback callback, object state);

        IAsyncResult BeginDownloadFile(IFileInfo srcFileInfo, string destFolderPath, AsyncCallback callback);

        IAsyncResult BeginDownloadFile(IFileInfo srcFileInfo, string destFolderPath, AsyncCallback callback, object state);

        IAsyncResult BeginReadFileList(AsyncCallback callback);

        IAsyncResult BeginReadFileList(AsyncCallback callback, object state);

        IAsyncResult BeginUploadFile(string srcFile, IFileInfo destFileInfo, AsyncCallback callback);

        IAsyncResult BeginUploadFile(string srcFile, IFileInfo destFileInfo, AsyncCallback callback, object state);

        void CancelCopy();

        void CancelDeleteAllFiles();

        void CancelDownload(IFileInfo srcFileInfo);

        void CancelUpload();

        void CopyFile(IFileInfo srcFileInfo, IFileInfo destFileInfo);

        IFolderInfo CurrentFolder();

        void DeleteAllFiles();

        void DeleteFile(IFileInfo receiverFileInfo);

        void DownloadFile(IFileInfo srcFileInfo, string destFolderPath);

        void EndCancelCopy(IAsyncResult asyncResult);

        void EndCancelDeleteAllFiles(IAsyncResult asyncResult);

        void EndCancelDownload(IAsyncResult asyncResult);

        void EndCancelUpload(IAsyncResult asyncResult);

        void EndCopyFile(IAsyncResult asyncResult);

        void EndDeleteAllFiles(IAsyncResult asyncResult);

        void EndDeleteFile(IAsyncResult asyncResult);

        void EndDownloadFile(IAsyncResult asyncResult);

        IEnumerable<IFileInfo> EndReadFileList(IAsyncResult asyncResult);

        void EndUploadFile(IAsyncResult asyncResult);

        IEnumerable<IFileInfo> ReadFileList();

        void Rename(IFileInfo srcFileInfo, string newName);

        void StepBack();

        void StepInto(IFolderInfo folderInfo);

        void UploadFile(string srcFile, IFileInfo destFileInfo);

        event EventHandler<ProgressEventArgs> DeleteFilesProgress;

        event EventHandler<ProgressEventArgs> FileCopyProgress;

        event EventHandler<ProgressEventArgs> FileDownloadProgress;

        event EventHandler<ProgressEventArgs> FileUploadProgress;

        event EventHandler<ProgressEventArgs> ReadFileListProgress;
    }
}
