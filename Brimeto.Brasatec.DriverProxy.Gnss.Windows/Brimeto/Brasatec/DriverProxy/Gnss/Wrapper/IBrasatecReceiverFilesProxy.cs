/*
 * Wraps a native receiver-files interface. Callers read the file list, import a file into a local
 * folder, delete one file or all files, and cancel an import or a delete-all. They can also
 * register listeners for import and delete progress. Every method forwards the stored handle and
 * unwrapped arguments to the native binding, then checks PendingException, turning a native error
 * into a managed exception after the call. getBrasatecReceiverFiles returns a non-owning view, so
 * disposing it releases only managed state and what base.Dispose handles.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IBrasatecReceiverFilesProxy : DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  private global::System.Runtime.InteropServices.HandleRef swigCPtr;

  /// <summary>
  /// The base class gets the upcast pointer to the same native object, while swigCPtr keeps the
  /// original for this class's calls.
  /// </summary>
  internal IBrasatecReceiverFilesProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static global::System.Runtime.InteropServices.HandleRef toHandleRef(IBrasatecReceiverFilesProxy obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecReceiverFilesProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // The delete happens only when this instance owns the object, and the flag is cleared first.
      // Zeroing the handle afterwards makes a finalizer run after an explicit Dispose harmless.
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IBrasatecReceiverFilesProxy(swigCPtr);
        }
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool равно = false;
    if (object.ReferenceEquals(this, obj)) {
      равно = true;
    } else if (obj as IBrasatecReceiverFilesProxy == null) {
      равно = false;
    } else {
      global::System.IntPtr cPtr = (obj as IBrasatecReceiverFilesProxy).swigCPtr.Handle;
      // Comparison is by native address, so distinct wrappers over one native object are equal.
      равно = (swigCPtr.Handle.ToInt64() == cPtr.ToInt64());
    }
    return равно;
  }

  public override int GetHashCode() {
    // In the default unchecked context the address keeps only its low 32 bits; for example,
    // 0x100000010 hashes to 16. Equal addresses still hash alike.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void addFileImportProgressListener(IFileImportProgressListenerProxy listener) {
    // Only the listener's native pointer reaches the native side, through
    // IFileImportProgressListenerProxy.getCPtr.
    global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_addFileImportProgressListener(swigCPtr, IFileImportProgressListenerProxy.getCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeFileImportProgressListener(IFileImportProgressListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_removeFileImportProgressListener(swigCPtr, IFileImportProgressListenerProxy.getCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addDeleteFilesProgressListener(IDeleteFilesProgressListenerProxy listener) {
    // Delete-progress listeners are unwrapped through GetCPtr, so the same listener object can be
    // removed below by passing it again.
    global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_addDeleteFilesProgressListener(swigCPtr, IDeleteFilesProgressListenerProxy.GetCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeDeleteFilesProgressListener(IDeleteFilesProgressListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_removeDeleteFilesProgressListener(swigCPtr, IDeleteFilesProgressListenerProxy.GetCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void importFile(ReceiverFileInfoProxy srcFileInfo, string destFolderPath) {
    // The source file is identified by its ReceiverFileInfoProxy's native pointer, and the
    // destination folder path goes over as a string. Any native error is rethrown after the call
    // returns.
    global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_importFile(swigCPtr, ReceiverFileInfoProxy.GetCPtr(srcFileInfo), destFolderPath);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void cancelImport() {
    global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_cancelImport(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void deleteFile(ReceiverFileInfoProxy receiverFileInfo) {
    global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_deleteFile(swigCPtr, ReceiverFileInfoProxy.GetCPtr(receiverFileInfo));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual ReceiverFileListContainerProxy readFileList() {
    // The container is wrapped as non-owning, so disposing it does not delete the native file
    // list.
    ReceiverFileListContainerProxy ret = new ReceiverFileListContainerProxy(global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_readFileList(swigCPtr), false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void deleteAllFiles() {
    // Pairs with cancelDeleteAllFiles below, which is a separate native call on the same handle.
    global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_deleteAllFiles(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void cancelDeleteAllFiles() {
    global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_cancelDeleteAllFiles(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecReceiverFilesProxy getBrasatecReceiverFiles(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecReceiverFilesProxy_getBrasatecReceiverFiles(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    // A zero pointer gives null. Otherwise the returned view does not own the native object.
    IBrasatecReceiverFilesProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IBrasatecReceiverFilesProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
