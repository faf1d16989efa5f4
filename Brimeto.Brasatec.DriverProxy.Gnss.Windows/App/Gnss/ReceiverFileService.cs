using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Files;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;

namespace App.Gnss {
    /// <summary>
    /// Wraps the receiver-file proxy behind the BrasatecReceiverFilesBase contract. The import, delete,
    /// delete-all and list calls are serialized on one lock, and every call first checks that the
    /// sensor is connected.
    /// </summary>
    class ReceiverFileService : BrasatecReceiverFilesBase {
        private readonly ProxyGnssSensor _proxySensor;

        private IBrasatecReceiverFilesProxy _proxy;
        private readonly object _methodLock = new object();

        private readonly ListenerBridgeContainer<FileImportProgressEventArgs, FileImportProgressListener> _importProgressListenerContainer;
        private readonly ListenerBridgeContainer<DeleteFilesProgressEventArgs, DeleteFilesProgressListener> _deleteProgressListenerContainer;

        public ReceiverFileService(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy) {
            _proxySensor = proxySensor;

            // The check runs before the proxy is fetched, so a service is never built for a sensor
            // that is not connected.
            if ( _proxySensor.ConnectionState != ConnectionState.Connected) {
                throw new NotConnectedException();
            }

            _proxy = IBrasatecReceiverFilesProxy.getBrasatecReceiverFiles(interfaceProxy);

            // The containers take the proxy's add and remove methods, so a native listener is
            // attached only through event subscription.
            _importProgressListenerContainer = new ListenerBridgeContainer<FileImportProgressEventArgs, FileImportProgressListener>(proxySensor, _proxy.addFileImportProgressListener, _proxy.removeFileImportProgressListener);
            _deleteProgressListenerContainer = new ListenerBridgeContainer<DeleteFilesProgressEventArgs, DeleteFilesProgressListener>(proxySensor, _proxy.addDeleteFilesProgressListener, _proxy.removeDeleteFilesProgressListener);
        }

        #region IBrasatecReceiverFiles implementation

        /// <summary>
        /// Event fires back with updates as file import percentage changes
        /// </summary>
        public override event System.EventHandler<FileImportProgressEventArgs> FileImportProgress {
            // Adding and removing handlers goes through the container, which pairs each managed
            // handler with a bridge listener on the proxy.
            add { _importProgressListenerContainer.Add(value); }
            remove { _importProgressListenerContainer.Remove(value); }
        }
        /// <summary>
        /// Event fires back with update as delete file percentage changes
        /// </summary>
        public override event System.EventHandler<DeleteFilesProgressEventArgs> DeleteFilesProgress {
            add { _deleteProgressListenerContainer.Add(value); }
            remove { _deleteProgressListenerContainer.Remove(value); }
        }

        /// <summary>
        /// Start import file from receiver memory to selected destination path
        /// </summary>
        /// <param name="srcFileInfo">Receiver file info that contain file information to import</param>
        /// <param name="destFolderPath">The destination folder path where file will be imported to</param>
        public override void ImportFile(Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles.IReceiverFileInfo srcFileInfo, string destFolderPath) {
            // Holding the lock while checking the connection and calling the proxy keeps one
            // request from interleaving with another on the same proxy.
            lock ( _methodLock) {
                if ( _proxySensor.ConnectionState != ConnectionState.Connected) {
                    throw new NotConnectedException();
                }

                // Only file infos that carry a ReceiverFileInfoProxy can be passed down, such as
                // those built by ReadFileList. Any other implementation is rejected before the
                // proxy is called.
                IProxyObjectHolder<ReceiverFileInfoProxy> receiverFileInfo = srcFileInfo as IProxyObjectHolder<ReceiverFileInfoProxy>;

                if (receiverFileInfo == null) {
                    throw new ArgumentException("Unknown IReceiverFileInfo subclass", "srcFileInfo");
                }

                _proxy.importFile(receiverFileInfo.ProxyObject, destFolderPath);
            }
        }

        /// <summary>
        /// Cancel all files import that have already been requested
        /// </summary>
        public override void CancelImport() {
            // This runs without the lock, so a cancel is not held up behind an import that is
            // running under _methodLock.
            if (_proxySensor.ConnectionState != ConnectionState.Connected) {
                throw new NotConnectedException();
            }
            _proxy.cancelImport();
        }
        /// <summary>
        /// Delete specified file from the receiver - the file info is from read method
        /// </summary>
        /// <param name="receiverFileInfo">Receiver file info that contain file information</param>
        public override void DeleteFile(IReceiverFileInfo receiverFileInfo) { 
            lock ( _methodLock) {
                if (_proxySensor.ConnectionState != ConnectionState.Connected) {
                    throw new NotConnectedException();
                }

                // The file info must come from ReadFileList, because only those adapters hold the
                // proxy object that deleteFile needs.
                IProxyObjectHolder<ReceiverFileInfoProxy> receiverFileInfoProxy = receiverFileInfo as IProxyObjectHolder<ReceiverFileInfoProxy>;
                if (receiverFileInfoProxy == null) {
                    throw new ArgumentException("Unknown IReceiverFileInfo subclass", "receiverFileInfo");
                }

                _proxy.deleteFile(receiverFileInfoProxy.ProxyObject);
            }
        }

        /// <summary>
        /// Read all files available in the receiver and return a file list contain
        /// </summary>
        /// <returns>Receiver file list container, contain the file list as well as the memory available on receiver</returns>
        public override ReceiverFileListContainer ReadFileList() {
            lock ( _methodLock) {
                if (_proxySensor.ConnectionState != ConnectionState.Connected) {
                    throw new NotConnectedException();
                }

                var fileListContainerProxy = _proxy.readFileList();

                var fileInfoVector = fileListContainerProxy.getList();

                // Every native entry is wrapped in an adapter, so the items returned here can be
                // passed back to ImportFile and DeleteFile. An empty native list gives an empty
                // list.
                List<IReceiverFileInfo> fileList = new List<IReceiverFileInfo>();

                foreach ( var receiverFileInfo in fileInfoVector) {
                    fileList.Add( new ReceiverFileInfoAdapter( receiverFileInfo));
                }

                // The available memory is read from the same proxy result as the file list, so the
                // two values describe the same read.
                return new ReceiverFileListContainer( fileList, (ulong)fileListContainerProxy.getAvailableMemory());
            }
        }
        /// <summary>
        /// Delete all files from the receiver GNSS memory
        /// </summary>
        public override void DeleteAllFiles() {
            lock ( _methodLock) {
                if (_proxySensor.ConnectionState != ConnectionState.Connected) {
                    throw new NotConnectedException();
                }

                _proxy.deleteAllFiles();
            }
        }

        /// <summary>
        /// Cancel all delete files that are still in the request queue
        /// </summary>
        public override void CancelDeleteAllFiles() {
            // This runs without the lock, like CancelImport, so it can be called while
            // DeleteAllFiles is still holding _methodLock.
            if (_proxySensor.ConnectionState != ConnectionState.Connected) {
                throw new NotConnectedException();
            }

            _proxy.cancelDeleteAllFiles();
        }
        #endregion

        #region private class
        /// <summary>
        /// Bridge class from managed side for the FileImportProgressListener listener
        /// </summary>
        private class FileImportProgressListener : IFileImportProgressListenerProxy, IListenerBridge<FileImportProgressEventArgs> {
            /// <summary>
            /// Called from the proxy side. The progress is enqueued instead of being raised here,
            /// so handlers run wherever the invoke queue delivers them.
            /// </summary>
            public override void onFileImportProgressUpdate(FileImportProgressProxy fileImportProgress) {
                IEventInvokeQueue<FileImportProgressEventArgs> invokeQueue = this.EventInvokeQueue;

                // The queue may be unset while the listener is not attached. Updates that arrive
                // then are dropped.
                if ( invokeQueue == null) {
                    return;
                }

                invokeQueue.Enqueue( new FileImportProgressEventArgs( fileImportProgress.getProgress()));
            }

            public IEventInvokeQueue<FileImportProgressEventArgs> EventInvokeQueue {
                get;
                set;
            }

            public System.EventHandler<FileImportProgressEventArgs> EventHandler {
                get;
                set;
            }
        }

        /// <summary>
        /// Bridge class from managed side for the DeleteFilesProgressListener listener
        /// </summary>
        private class DeleteFilesProgressListener : IDeleteFilesProgressListenerProxy, IListenerBridge<DeleteFilesProgressEventArgs> {
            /// <summary>
            /// This works like the import listener. Delete progress is passed on through the invoke
            /// queue, and updates are dropped while no queue is set.
            /// </summary>
            public override void onDeleteProgressUpdate(DeleteFilesProgressProxy deleteFilesProgress) {
                IEventInvokeQueue<DeleteFilesProgressEventArgs> invokeQueue = this.EventInvokeQueue;

                if ( invokeQueue == null) {
                    return;
                }

                invokeQueue.Enqueue( new DeleteFilesProgressEventArgs(deleteFilesProgress.getProgress()));
            }

            public IEventInvokeQueue<DeleteFilesProgressEventArgs> EventInvokeQueue {
                get;
                set;
            }

            public System.EventHandler<DeleteFilesProgressEventArgs> EventHandler {
                get;
                set;
            }
        }
        #endregion
    }
}
