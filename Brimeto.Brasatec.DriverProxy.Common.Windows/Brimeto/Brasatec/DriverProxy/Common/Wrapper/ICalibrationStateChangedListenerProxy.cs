/*
 * Wraps a native calibration-state listener so managed code can call it and native code can call
 * back into a managed subclass. The parameterless constructor creates the native object, takes
 * ownership of it and connects one static delegate as the native callback. A static table maps
 * each native pointer to a weak handle on its wrapper, but only when a subclass overrides
 * calibrationStateChanged. Native callbacks enter the static dispatcher, which looks up the
 * wrapper and calls its virtual method with a non-owning event wrapper. Dispose deletes the native
 * object only when owned, removes the table entry, and also runs from the finalizer.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class ICalibrationStateChangedListenerProxy : global::System.IDisposable {
  public delegate void SwigDelegateICalibrationStateChangedListenerProxy_0(global::System.IntPtr intPtr, global::System.IntPtr arg0);

  /// <summary>
  /// Being static, this delegate stays reachable for the life of the type, so the function pointer
  /// handed to native code at connect time is not invalidated by garbage collection.
  /// </summary>
  private static SwigDelegateICalibrationStateChangedListenerProxy_0 swigDelegate0 = new SwigDelegateICalibrationStateChangedListenerProxy_0(SwigDirectorcalibrationStateChanged);

  /// <summary>
  /// Exact parameter signature an override must have to be found by SwigDerivedClassHasMethod.
  /// </summary>
  private static global::System.Type[] default_params_SWIGDIRECTOR_calibrationStateChanged = new System.Type[]{typeof(global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationStateChangedEventProxy)};
  /// <summary>
  /// Keyed by native pointer and shared by all instances; the handles are weak, so an entry does
  /// not keep its wrapper alive and its Target becomes null once the wrapper is collected.
  /// </summary>
  private static global::System.Collections.Generic.Dictionary<global::System.IntPtr, GCHandle> swigDirectorWeakRef = new global::System.Collections.Generic.Dictionary<global::System.IntPtr, GCHandle>();

  private global::System.Runtime.InteropServices.HandleRef swigCPtr;
  /// <summary>
  /// True only when this wrapper must delete the native object; it is cleared before the delete so
  /// a repeated Dispose cannot delete twice.
  /// </summary>
  protected bool swigCMemOwn;
  private global::System.Runtime.InteropServices.GCHandle swigGCHandle;

  /// <summary>
  /// Wraps an existing pointer without connecting the callback, so native calls on such a wrapper
  /// are never routed to a managed override.
  /// </summary>
  public ICalibrationStateChangedListenerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper yields a zero handle, which is what gets passed to native code for a missing
  /// argument.
  /// </summary>
  public static global::System.Runtime.InteropServices.HandleRef getCPtr(ICalibrationStateChangedListenerProxy obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationStateChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // Serializes an explicit Dispose and a concurrent one on the same instance, so the ownership
    // check and delete run once.
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ICalibrationStateChangedListenerProxy(swigCPtr);
          // Must run before swigCPtr is reset below, because the table entry is removed by the
          // current pointer value.
          SwigDirectorDisconnect();
        }
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    // Two wrappers over the same native address compare equal, even if they are distinct managed
    // objects.
    return (obj is ICalibrationStateChangedListenerProxy) && (((ICalibrationStateChangedListenerProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    // Truncates the address to 32 bits, e.g. 0x100000010 hashes to 0x10; equal wrappers still hash
    // alike.
    return (int)this.swigCPtr.Handle.ToInt64();
  }


  /// <summary>
  /// Calls the native implementation; a subclass override replaces this both for managed callers
  /// and for callbacks routed through the dispatcher.
  /// </summary>
  public virtual void calibrationStateChanged(global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationStateChangedEventProxy arg0) {
    BrimetoBrasatecCommonPINVOKE.ICalibrationStateChangedListenerProxy_calibrationStateChanged(swigCPtr, global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationStateChangedEventProxy.getCPtr(arg0));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public ICalibrationStateChangedListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_ICalibrationStateChangedListenerProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // Connects only after the pending-exception check, so a failed native construction never
    // registers a callback.
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // Registers only when a subclass declares a matching calibrationStateChanged; otherwise
    // callbacks find no entry in the table and are skipped.
    if (SwigDerivedClassHasMethod("calibrationStateChanged", default_params_SWIGDIRECTOR_calibrationStateChanged)) lock(swigDirectorWeakRef) {
        swigDirectorWeakRef.Add(swigCPtr.Handle, swigGCHandle);
      }
    BrimetoBrasatecCommonPINVOKE.ICalibrationStateChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock(swigDirectorWeakRef) {
      swigDirectorWeakRef.Remove(swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, global::System.Type[] methodTypes) {
    global::System.Reflection.MethodInfo methodInfo = null;
    // FlattenHierarchy plus Instance scans inherited and declared methods; the loop stops at the
    // first one whose name and exact parameter types match.
    global::System.Reflection.MethodInfo[] methodInfos = this.GetType().GetMethods(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.FlattenHierarchy);
    for (int i = 0; i < methodInfos.Length && methodInfo == null; i++) {
      if(methodInfos[i].Name == methodName) {
        System.Reflection.ParameterInfo[] parameters = methodInfos[i].GetParameters();
        if (parameters != null && parameters.Length == methodTypes.Length) {
          bool found = true;
          for (int j = 0; j < parameters.Length && found; j++) {
            found = parameters[j].ParameterType == methodTypes[j];
          }
          if (found) {
            methodInfo = methodInfos[i];
          }
        }
      }
    }
    // The match must be declared on a subclass, so neither this type's own method nor an unrelated
    // overload with the same name counts.
    return (methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(ICalibrationStateChangedListenerProxy)));
  }

  private static void SwigDirectorcalibrationStateChanged(global::System.IntPtr intPtr, global::System.IntPtr arg0) {
    GCHandle swigGCHandle;
    lock(swigDirectorWeakRef) {
      // Skipped if the pointer was never registered or has been disconnected; only the lookup runs
      // under the lock. The event wrapper does not own its pointer, so native code keeps that memory.
      if (!swigDirectorWeakRef.TryGetValue(intPtr, out swigGCHandle)) return;
    }
    // The weak handle's Target is null if the wrapper has already been collected, in which case
    // the callback is dropped.
    ICalibrationStateChangedListenerProxy swigTarget = (ICalibrationStateChangedListenerProxy)swigGCHandle.Target;
    if (swigTarget != null) {
      swigTarget.calibrationStateChanged(new global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationStateChangedEventProxy(arg0, false));
    }
  }
}

}
