/*
 * Lets managed code receive NMEA output callbacks from native code. The public constructor creates
 * an owned native listener and calls SwigDirectorConnect. That stores a weak GCHandle to the
 * wrapper in a static table keyed by native address, but only when IsDerived reports onNmeaOutput,
 * and hands one shared static delegate to the native side. When native code fires the callback,
 * the static handler looks up the address, resolves the weak handle and calls onNmeaOutput with a
 * non-owning NmeaOutputProxy. Disposing an owned listener deletes the native object and removes
 * its table entry.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public partial class INmeaOutputListenerProxy : global::System.IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  private GCHandle gch;

  internal INmeaOutputListenerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(INmeaOutputListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~INmeaOutputListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_INmeaOutputListenerProxy(swigCPtr);
          // Removing the table entry makes later native callbacks for this address return early;
          // only owned instances reach this, and only the public constructor registers entries.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
  bool equal = false;
    if (obj is INmeaOutputListenerProxy) {
		equal = (((INmeaOutputListenerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void onNmeaOutput(NmeaOutputProxy nmeaOuput) {
    NativeBindings.onNmeaOutput(swigCPtr, NmeaOutputProxy.GetCPtr(nmeaOuput));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public INmeaOutputListenerProxy() : this(NativeBindings.new_INmeaOutputListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
SwigDirectorConnect();
  }
  

    public delegate void NmeaOutputCallbackDelegate(global::System.IntPtr intPtr, global::System.IntPtr nmeaOuput);

  void SwigDirectorConnect() {
    // Weak, so the table does not keep the wrapper alive; if the target has been collected, the
    // callback returns without doing anything.
    gch = GCHandle.Alloc(this, GCHandleType.Weak);

    bool derived = IsDerived("onNmeaOutput", swigMethodTypes);
    if (derived) {
      lock (swigDelegates) {
        swigDelegates.Add(swigCPtr.Handle, gch);
      }
    }
    NativeBindings.INmeaOutputListenerProxy_director_connect(swigCPtr, swigDelegate_0);
  }

  void SwigDirectorDisconnect() {
    lock (swigDelegates) {
      swigDelegates.Remove(swigCPtr.Handle);
    }
  }

  private static void SwigDirectorINmeaOutputListenerProxy_0(global::System.IntPtr intPtr, global::System.IntPtr nmeaOuput) {
    GCHandle handle;
    lock (swigDelegates) {
      if (!swigDelegates.TryGetValue(intPtr, out handle)) {
        return;
      }
    }
    INmeaOutputListenerProxy target = (INmeaOutputListenerProxy)handle.Target;
    if (target == null) {
      return;
    }
    target.onNmeaOutput(new NmeaOutputProxy(nmeaOuput, false));
  }

  /// <summary>
  /// Kept in a static field so the delegate passed to native code stays reachable and is not
  /// collected while native code may still call it.
  /// </summary>
  private static NmeaOutputCallbackDelegate swigDelegate_0 = new NmeaOutputCallbackDelegate(SwigDirectorINmeaOutputListenerProxy_0);

  private static global::System.Type[] swigMethodTypes = new global::System.Type[]{typeof(NmeaOutputProxy)};
  private static global::System.Collections.Generic.Dictionary<global::System.IntPtr, GCHandle> swigDelegates = new global::System.Collections.Generic.Dictionary<global::System.IntPtr, GCHandle>();
}
}
