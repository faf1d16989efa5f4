/*
 * Wraps a native calibration-step listener so managed code can call it and native code can call
 * back into a managed subclass. The parameterless constructor creates and owns the native object,
 * then connects one static delegate as its callback. A static table maps each native pointer to a
 * weak handle on its wrapper, filled only when a subclass declares calibrationStepChanged with the
 * exact event parameter. The static dispatcher looks up the wrapper and calls its virtual method
 * with a non-owning event wrapper; Dispose deletes an owned native object and removes the entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public partial class ICalibrationStepChangedListenerProxy : global::System.IDisposable {
  public delegate void SwigDelegateICalibrationStepChangedListenerProxy_0(global::System.IntPtr intPtr, global::System.IntPtr arg0);

  /// <summary>
  /// Static, so the delegate stays reachable and the function pointer given to native code at
  /// connect time stays valid.
  /// </summary>
  private static SwigDelegateICalibrationStepChangedListenerProxy_0 swigDelegate0 = new SwigDelegateICalibrationStepChangedListenerProxy_0(SwigDirectorcalibrationStepChanged);

  private static global::System.Type[] default_params_SWIGDIRECTOR_calibrationStepChanged = new System.Type[]{typeof(global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationStepChangedEventProxy)};
  /// <summary>
  /// Shared across instances and keyed by native pointer; weak handles let wrappers be collected
  /// while registered.
  /// </summary>
  private static global::System.Collections.Generic.Dictionary<global::System.IntPtr, GCHandle> swigDirectorWeakRef = new global::System.Collections.Generic.Dictionary<global::System.IntPtr, GCHandle>();

  private global::System.Runtime.InteropServices.HandleRef swigCPtr;
  protected bool swigCMemOwn;
  private global::System.Runtime.InteropServices.GCHandle swigGCHandle;

  /// <summary>
  /// Built this way, a wrapper never connects its callback, so only the parameterless constructor
  /// routes native calls to an override.
  /// </summary>
  public ICalibrationStepChangedListenerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  public static global::System.Runtime.InteropServices.HandleRef getCPtr(ICalibrationStepChangedListenerProxy obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationStepChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ICalibrationStepChangedListenerProxy(swigCPtr);
          // Runs before swigCPtr is zeroed below, since the entry is removed by the current
          // pointer value.
          SwigDirectorDisconnect();
        }
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    return (obj is ICalibrationStepChangedListenerProxy) && (((ICalibrationStepChangedListenerProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    // Only the low 32 bits of the address are kept, so different addresses can share a hash.
    return (int)this.swigCPtr.Handle.ToInt64();
  }


  /// <summary>
  /// A subclass override replaces this call for managed callers and for native callbacks routed
  /// through the dispatcher.
  /// </summary>
  public virtual void calibrationStepChanged(global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationStepChangedEventProxy arg0) {
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepChangedListenerProxy_calibrationStepChanged(swigCPtr, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationStepChangedEventProxy.getCPtr(arg0));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public ICalibrationStepChangedListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_ICalibrationStepChangedListenerProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnect();
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    // Asks for the single method with exactly these parameter types, searching inherited public
    // and non-public instance methods; a missing match gives null.
    System.Reflection.MethodInfo methodInfo = this.GetType().GetMethod(methodName, System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, methodTypes, null);
    bool hasDerivedMethod = methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(ICalibrationStepChangedListenerProxy));
    return hasDerivedMethod;
  }

  private void SwigDirectorConnect() {
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // Dictionary.Add throws on a key already present, so a native pointer can be registered once
    // until SwigDirectorDisconnect removes it.
    if (SwigDerivedClassHasMethod("calibrationStepChanged", default_params_SWIGDIRECTOR_calibrationStepChanged)) lock(swigDirectorWeakRef) {
        swigDirectorWeakRef.Add(swigCPtr.Handle, swigGCHandle);
      }
    // Connects even without an override, in which case callbacks for this pointer find no table
    // entry and are skipped.
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock(swigDirectorWeakRef) {
      swigDirectorWeakRef.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Entry point for every native callback of this type; intPtr picks the wrapper and arg0 is the
  /// native event.
  /// </summary>
  private static void SwigDirectorcalibrationStepChanged(global::System.IntPtr intPtr, global::System.IntPtr arg0) {
    GCHandle swigGCHandle;
    lock(swigDirectorWeakRef) {
      // Only the table lookup runs under the table lock; the callback itself runs outside it.
      if (!swigDirectorWeakRef.TryGetValue(intPtr, out swigGCHandle)) return;
    }
    // Target is null once the wrapper has been collected, and the callback is then dropped.
    ICalibrationStepChangedListenerProxy swigTarget = (ICalibrationStepChangedListenerProxy)swigGCHandle.Target;
    if (swigTarget != null) {
      // The event wrapper is built with ownership false, so disposing it leaves the native event
      // to native code.
      swigTarget.calibrationStepChanged(new global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationStepChangedEventProxy(arg0, false));
    }
  }
}

}
