/*
 * Lets managed code receive measurement-state callbacks from native code by subclassing this
 * listener. The public constructor creates and owns a native listener, registers the wrapper under
 * its native address and gives native code one shared static delegate. When native code raises an
 * event, that delegate finds the wrapper by address and calls its virtual measurementStateChanged.
 * Disposing an owning wrapper deletes the native listener and removes its registration.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public partial class IMeasurementStateChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// A weak handle means the registration table alone does not keep the listener alive; callbacks
  /// for a collected listener are dropped.
  /// </summary>
  private GCHandle swigGCHandle;

  internal IMeasurementStateChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IMeasurementStateChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMeasurementStateChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IMeasurementStateChangedListenerProxy(swigCPtr);
          // Only the public constructor registers, and it always passes ownership true, so
          // unregistering sits in the owned branch.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IMeasurementStateChangedListenerProxy)
      equal = (((IMeasurementStateChangedListenerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Calls the native implementation. A derived class overrides this to receive events, and the
  /// callback reaches that override.
  /// </summary>
  public virtual void measurementStateChanged(MeasurementStateChangedEventProxy arg0) {
    NativeBindings.CSharp_IMeasurementStateChangedListenerProxy_measurementStateChanged(swigCPtr, MeasurementStateChangedEventProxy.GetEventHandle(arg0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public IMeasurementStateChangedListenerProxy() : this(NativeBindings.CSharp_new_IMeasurementStateChangedListenerProxy(), true) {
    // The check runs before connecting, so a failed native construction throws before any
    // registration.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  public delegate void SwigDelegateIMeasurementStateChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);
  private void SwigDirectorConnect() {
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // Registration happens only when a derived class overrides the method; otherwise a native
    // callback for this address finds no entry and does nothing.
    if (SwigDerivedClassHasMethod("measurementStateChanged", swigMethodTypes0)) {
      lock (swigMethodMap0) {
        // Dictionary.Add throws if an entry already exists for this address.
        swigMethodMap0.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    NativeBindings.CSharp_IMeasurementStateChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock(swigMethodMap0) {
      swigMethodMap0.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Kept in a static field so that the delegate native code calls is not collected while native
  /// code still holds its pointer.
  /// </summary>
  static SwigDelegateIMeasurementStateChangedListenerProxy_0 swigDelegate0 = new SwigDelegateIMeasurementStateChangedListenerProxy_0(SwigDirectorOnMeasurementStateChanged);
  static Type[] swigMethodTypes0 = new Type[] { typeof(MeasurementStateChangedEventProxy) };
  static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigMethodMap0 = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  /// <summary>
  /// The lock covers only the lookup, so the override runs without holding it. The event wrapper it
  /// receives does not own the native event.
  /// </summary>
  private static void SwigDirectorOnMeasurementStateChanged(IntPtr intPtr, IntPtr arg0) {
    GCHandle gch;
    lock(swigMethodMap0) {
      if (!swigMethodMap0.TryGetValue(intPtr, out gch)) return;
    }
    IMeasurementStateChangedListenerProxy target = (IMeasurementStateChangedListenerProxy)gch.Target;
    if (target != null) target.measurementStateChanged(new MeasurementStateChangedEventProxy(arg0, false));
  }

}

}
