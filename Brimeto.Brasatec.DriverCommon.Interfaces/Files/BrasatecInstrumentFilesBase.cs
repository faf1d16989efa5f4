/*
 * Gives instrument file access a shared base: derived classes supply the synchronous operations,
 * and this class layers the Begin/End asynchronous pattern over them by handing each abstract
 * method as a delegate, with its arguments, callback and state, to AsyncHelper. Each Begin
 * overload without a state argument forwards to its sibling with null state, and each End hands
 * the IAsyncResult back to AsyncHelper.EndMethod; only EndReadFileList returns a value. Progress
 * events are raised through protected On...Progress helpers callable from derived classes, and
 * InterfaceType is fixed to InstrumentFiles.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Files;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Files
{
    /// <summary>
    /// Implements the IBrasatecInstrumentFiles interface using the .NET framework.
    /// </summary>
    public abstract class BrasatecInstrumentFilesBase : IBrasatecInstrumentFiles

    {
        #region IBrasatecInstrumentFiles events

        /// <summary>
        /// Represents the method that will handle  File progress events
        /// </summary>
        public virtual event EventHandler<ProgressEventArgs> FileDownloadProgress;

        /// <summary>
        /// Represents the method that will handle  File upload progress events
        /// </summary>
        public virtual event EventHandler<ProgressEventArgs> FileUploadProgress;

        /// <summary>
        /// Represents the method that will handle  copy file progress events
        /// </summary>
        public virtual event EventHandler<ProgressEventArgs> FileCopyProgress;

        /// <summary>
        /// Represents the method that will handle  delete file progress events
        /// </summary>
        public virtual event EventHandler<ProgressEventArgs> DeleteFilesProgress;

        /// <summary>
        /// Represents the method that will handle  read file list progress events
        /// </summary>
        public virtual event EventHandler<ProgressEventArgs> ReadFileListProgress;
        #endregion
        #region IBrasatecInstrumentFiles properties and methods

        /// <summary>
        /// Derived classes must implement each member in this region; the Begin methods below
        /// dispatch to these overrides, so the asynchronous path runs exactly the same code as a
        /// direct call.
        /// </summary>
        public abstract FileSystemInformation FileSystemInformation { get; }

        /// <summary>
        /// Wrapped by BeginDownloadFile/EndDownloadFile, with the source file info and destination
        /// folder passed through unchanged.
        /// </summary>
        public abstract void DownloadFile(IFileInfo srcFileInfo, string destFolderPath);

        /// <summary>
        /// Receives the same kind of IFileInfo that identifies a download, so a caller can name
        /// which download to cancel.
        /// </summary>
        public abstract void CancelDownload(IFileInfo srcFileInfo);

        public abstract void DeleteFile(IFileInfo receiverFileInfo);

        /// <summary>
        /// The only wrapped operation with a result, which reaches asynchronous callers through
        /// EndReadFileList.
        /// </summary>
        public abstract IEnumerable<IFileInfo> ReadFileList();

        public abstract void DeleteAllFiles();

        public abstract void CancelDeleteAllFiles();

        /// <summary>
        /// Argument order is the local source path first, then the destination file info;
        /// BeginUploadFile keeps that order.
        /// </summary>
        public abstract void UploadFile(string srcFile, IFileInfo destFileInfo);

        public abstract void CancelUpload();

        public abstract void CopyFile(IFileInfo srcFileInfo, IFileInfo destFileInfo);

        public abstract void CancelCopy();

        /// <summary>
        /// Rename and the folder members below have no Begin/End wrappers in this class and are
        /// reached only synchronously.
        /// </summary>
        public abstract void Rename(IFileInfo srcFileInfo, string newName);

        /// <summary>
        /// StepInto, StepBack and CurrentFolder together track the current folder.
        /// </summary>
        public abstract void StepInto(IFolderInfo folderInfo);

        public abstract void StepBack();

        public abstract IFolderInfo CurrentFolder();
        #endregion


        #region IBrasatecFilesV2Async methods

        ///<inheritdoc />
        public virtual IAsyncResult BeginDownloadFile(IFileInfo srcFileInfo, string destFolderPath, AsyncCallback callback, object state)
        {
            // The type arguments IFileInfo and string must match DownloadFile's parameter order so
            // the method group converts to the delegate AsyncHelper expects; callback and state
            // are forwarded as given.
            return AsyncHelper.BeginMethod<IFileInfo, string>(DownloadFile, srcFileInfo, destFolderPath, callback, state);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginDownloadFile(IFileInfo srcFileInfo, string destFolderPath, AsyncCallback callback)
        {
            // Shorter overloads like this one only fill in null for the state object, so
            // overriding the four-argument overload also changes this one.
            return BeginDownloadFile(srcFileInfo, destFolderPath, callback, null);
        }

        ///<inheritdoc />
        public virtual void EndDownloadFile(IAsyncResult asyncResult)
        {
            // Pairs with BeginDownloadFile; the IAsyncResult passed here must be the one returned
            // by that call.
            AsyncHelper.EndMethod(asyncResult);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginCancelDownload(IFileInfo srcFileInfo, AsyncCallback callback, object state)
        {
            // One type argument because CancelDownload takes a single IFileInfo.
            return AsyncHelper.BeginMethod<IFileInfo>(CancelDownload, srcFileInfo, callback, state);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginCancelDownload(IFileInfo srcFileInfo, AsyncCallback callback)
        {
            return BeginCancelDownload(srcFileInfo, callback, null);
        }

        ///<inheritdoc />
        public virtual void EndCancelDownload(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginDeleteFile(IFileInfo receiverFileInfo, AsyncCallback callback, object state)
        {
            // The parameter is named receiverFileInfo here and fileInfo in the shorter overload,
            // but both reach DeleteFile as its only argument.
            return AsyncHelper.BeginMethod<IFileInfo>(DeleteFile, receiverFileInfo, callback, state);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginDeleteFile(IFileInfo fileInfo, AsyncCallback callback)
        {
            return BeginDeleteFile(fileInfo, callback, null);
        }

        ///<inheritdoc />
        public virtual void EndDeleteFile(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginReadFileList(AsyncCallback callback, object state)
        {
            // ReadFileList takes no parameters, so the single type argument is the result type
            // rather than a parameter type.
            return AsyncHelper.BeginMethod<IEnumerable<IFileInfo>>(ReadFileList, callback, state);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginReadFileList(AsyncCallback callback)
        {
            return BeginReadFileList(callback, null);
        }

        ///<inheritdoc />
        public virtual IEnumerable<IFileInfo> EndReadFileList(IAsyncResult asyncResult)
        {
            // The type argument must match the one used in BeginReadFileList so the stored result
            // comes back as IEnumerable<IFileInfo>.
            return AsyncHelper.EndMethod<IEnumerable<IFileInfo>>(asyncResult);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginDeleteAllFiles(AsyncCallback callback, object state)
        {
            // Parameterless void operations use the non-generic BeginMethod, as do
            // CancelDeleteAllFiles, CancelUpload and CancelCopy below.
            return AsyncHelper.BeginMethod(DeleteAllFiles, callback, state);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginDeleteAllFiles(AsyncCallback callback)
        {
            return BeginDeleteAllFiles(callback, null);
        }

        ///<inheritdoc />
        public virtual void EndDeleteAllFiles(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginCancelDeleteAllFiles(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(CancelDeleteAllFiles, callback, state);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginCancelDeleteAllFiles(AsyncCallback callback)
        {
            return BeginCancelDeleteAllFiles(callback, null);
        }

        ///<inheritdoc />
        public virtual void EndCancelDeleteAllFiles(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginUploadFile(string srcFile, IFileInfo destFileInfo, AsyncCallback callback, object state)
        {
            // Type arguments string then IFileInfo follow UploadFile's source-path,
            // destination-info order.
            return AsyncHelper.BeginMethod<string, IFileInfo>(UploadFile, srcFile, destFileInfo, callback, state);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginUploadFile(string srcFile, IFileInfo destFileInfo, AsyncCallback callback)
        {
            return BeginUploadFile(srcFile, destFileInfo, callback, null);
        }

        ///<inheritdoc />
        public virtual void EndUploadFile(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginCancelUpload(AsyncCallback callback, object state)
        {
            // CancelUpload takes no file argument, unlike CancelDownload.
            return AsyncHelper.BeginMethod(CancelUpload, callback, state);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginCancelUpload(AsyncCallback callback)
        {
            return BeginCancelUpload(callback, null);
        }

        ///<inheritdoc />
        public virtual void EndCancelUpload(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginCopyFile(IFileInfo srcFileInfo, IFileInfo destFileInfo, AsyncCallback callback, object state)
        {
            // Both type arguments are IFileInfo, so the source and destination must be passed in
            // CopyFile's order; swapping them still compiles.
            return AsyncHelper.BeginMethod<IFileInfo, IFileInfo>(CopyFile, srcFileInfo, destFileInfo, callback, state);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginCopyFile(IFileInfo srcFileInfo, IFileInfo destFileInfo, AsyncCallback callback)
        {
            return BeginCopyFile(srcFileInfo, destFileInfo, callback, null);
        }

        ///<inheritdoc />
        public virtual void EndCopyFile(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginCancelCopy(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(CancelCopy, callback, state);
        }

        ///<inheritdoc />
        public virtual IAsyncResult BeginCancelCopy(AsyncCallback callback)
        {
            return BeginCancelCopy(callback, null);
        }

        ///<inheritdoc />
        public virtual void EndCancelCopy(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
        #endregion

        #region IBrasatecInterface members

        /// <summary>
        /// Constant for every derived class, identifying this object as the instrument-files
        /// interface.
        /// </summary>
        public InterfaceType InterfaceType
        {
            get
            {
                return InterfaceType.InstrumentFiles;
            }
        }

        #endregion


        #region Internal methods
        /// <summary>
        /// Called by derived classes to report download progress; progress and fileInfo go into
        /// ProgressEventArgs unchanged, for example 50 and the file being downloaded.
        /// </summary>
        protected void OnFileDownloadProgress(int progress, IFileInfo fileInfo)
        {
            // Copying the delegate to a local first means a handler removed on another thread
            // between the null check and the call cannot make the call fail on null.
            var handler = FileDownloadProgress;
            // With no subscribers nothing is raised and no ProgressEventArgs is created.
            if (handler == null)
                return;
            // Handlers run synchronously on the calling thread, so a slow or throwing handler
            // delays or interrupts the derived-class operation that reported progress.
            handler(this, new ProgressEventArgs(progress, fileInfo));
        }


        /// <summary>
        /// Raises ReadFileListProgress with the same local-copy and null-check pattern.
        /// </summary>
        protected void OnReadFileListProgress(int progress, IFileInfo fileInfo)
        {
            var handler = ReadFileListProgress;
            if (handler == null)
                return;
            handler(this, new ProgressEventArgs(progress, fileInfo));
        }


        /// <summary>
        /// Raises DeleteFilesProgress, the single progress event the base class offers for
        /// deletion.
        /// </summary>
        protected void OnDeleteFilesProgress(int progress, IFileInfo fileInfo)
        {
            var handler = DeleteFilesProgress;
            if (handler == null)
                return;
            handler(this, new ProgressEventArgs(progress, fileInfo));
        }


        /// <summary>
        /// Raises FileUploadProgress; derived UploadFile implementations report through this
        /// helper.
        /// </summary>
        protected void OnFileUploadProgress(int progress, IFileInfo fileInfo)
        {
            var handler = FileUploadProgress;
            if (handler == null)
                return;
            handler(this, new ProgressEventArgs(progress, fileInfo));
        }


        /// <summary>
        /// The helper is named OnCopyFileProgress but raises the FileCopyProgress event.
        /// </summary>
        protected void OnCopyFileProgress(int progress, IFileInfo fileInfo)
        {
            var handler = FileCopyProgress;
            if (handler == null)
                return;
            handler(this, new ProgressEventArgs(progress, fileInfo));
        }
        #endregion

    }
}
