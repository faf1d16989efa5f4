/*
 * Lets managed code install an option code through a native interface object. The constructor
 * passes an upcast pointer to the base class and keeps its own pointer, so both layers refer to
 * one native object. The ownership flag set at construction decides whether Dispose, called
 * directly or by the finalizer, deletes that object. getBrasatecOptionCode returns a non-owning
 * view taken from any IBrasatecInterfaceProxy. After every native call, a PendingException check
 * rethrows on the managed side any error the native code recorded.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IBrasatecOptionCodeProxy : DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  private global::System.Runtime.InteropServices.HandleRef swigCPtr;

  internal IBrasatecOptionCodeProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.IBrasatecOptionCodeProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static global::System.Runtime.InteropServices.HandleRef toHandleRef(IBrasatecOptionCodeProxy obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecOptionCodeProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // Zeroing the handle means a later call, such as the finalizer after an explicit Dispose,
      // skips deletion. The ownership flag is cleared before the delete, so only an owning
      // instance deletes, and only once.
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IBrasatecOptionCodeProxy(swigCPtr);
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
    } else if (obj as IBrasatecOptionCodeProxy == null) {
      равно = false;
    } else {
      global::System.IntPtr cPtr = (obj as IBrasatecOptionCodeProxy).swigCPtr.Handle;
      // Equality is by native address, so two separate managed wrappers over the same native
      // object compare equal.
      равно = (swigCPtr.Handle.ToInt64() == cPtr.ToInt64());
    }
    return равно;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void installOptionCode(string code) {
    global::App.Gnss.NativeBindings.IBrasatecOptionCodeProxy_installOptionCode(swigCPtr, code);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecOptionCodeProxy getBrasatecOptionCode(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecOptionCodeProxy_getBrasatecOptionCode(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    // The wrapper is built before the pending-exception check, so if the native cast failed it is
    // discarded and the exception propagates instead.
    IBrasatecOptionCodeProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IBrasatecOptionCodeProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
