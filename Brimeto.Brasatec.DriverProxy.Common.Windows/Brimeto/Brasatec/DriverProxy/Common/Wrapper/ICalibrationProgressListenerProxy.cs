/*
 * Wraps a native calibration progress listener so managed code can call it and also receive its
 * callbacks. The default constructor creates a native object that this wrapper owns and hands
 * native code one static delegate. A weak handle to the instance goes into a static map keyed by
 * the native pointer, but only when a subclass overrides onCalibrationProgressUpdate. When native
 * code fires the callback, the static handler finds the instance through that map and calls its
 * override. Dispose deletes the owned native object and removes the map entry, so the instance
 * gets no further callbacks.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class ICalibrationProgressListenerProxy : IDisposable {
  /// <summary>
  /// Native pointer; HandleRef keeps this wrapper reachable while a native call uses it, and the
  /// handle is zero once disposed.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object; it is cleared before the delete, so a
  /// second Dispose or the finalizer cannot delete twice.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle, so the map entry alone does not keep the listener alive.
  /// </summary>
  private GCHandle gch;

  public ICalibrationProgressListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper becomes a zero pointer, so native calls can be given no object.
  /// </summary>
  public static HandleRef getCPtr(ICalibrationProgressListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationProgressListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ICalibrationProgressListenerProxy(swigCPtr);
          // Runs after the delete but before the handle is zeroed below, because the map entry is
          // keyed by the still-set pointer.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(Object obj) {
	ICalibrationProgressListenerProxy other = obj as ICalibrationProgressListenerProxy;
	if (other == null)
		return false;
	return swigCPtr.Handle == other.swigCPtr.Handle;
  }

  public override int GetHashCode() {
	return (int) swigCPtr.Handle.ToInt64();
  }

  public virtual void onCalibrationProgressUpdate(CalibrationProgressProxy calibrationProgress) {
    // An exception raised on the native side during the call is stored and rethrown here once the
    // call returns.
    BrimetoBrasatecCommonPINVOKE.ICalibrationProgressListenerProxy_onCalibrationProgressUpdate(swigCPtr, CalibrationProgressProxy.getCPtr(calibrationProgress));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public ICalibrationProgressListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_ICalibrationProgressListenerProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // Connects only after the pending-exception check, so a failed native construction registers
    // nothing.
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    gch = GCHandle.Alloc(this, GCHandleType.Weak);
    // For an instance whose type does not override the method, no entry is added, and the callback
    // handler's lookup misses and returns.
    if (SwigDerivedClassHasMethod("onCalibrationProgressUpdate", swigMethodTypes0))
      lock (swigDelegateMap) swigDelegateMap.Add(swigCPtr.Handle, gch);
    BrimetoBrasatecCommonPINVOKE.ICalibrationProgressListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
      lock (swigDelegateMap) swigDelegateMap.Remove(swigCPtr.Handle);
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    // Searches public and non-public instance methods of the runtime type, so an override in any
    // subclass is found.
    System.Reflection.MethodInfo[] methodInfos = GetType().GetMethods(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
    System.Reflection.MethodInfo methodInfo = null;
    foreach (System.Reflection.MethodInfo candidate in methodInfos) {
      if (candidate.Name != methodName)
        continue;
      System.Reflection.ParameterInfo[] parameters = candidate.GetParameters();
      if (parameters == null || parameters.Length != methodTypes.Length)
        continue;
      bool parametersMatch = true;
      for (int i = 0; i < parameters.Length; i++) {
        if (parameters[i].ParameterType != methodTypes[i]) {
          parametersMatch = false;
          break;
        }
      }
      if (parametersMatch) {
        methodInfo = candidate;
        break;
      }
    }
    // True only for a match declared in a subclass.
    bool hasDerivedMethod = methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(ICalibrationProgressListenerProxy));
    return hasDerivedMethod;
  }

  public delegate void SwigDelegateICalibrationProgressListenerProxy_0(IntPtr intPtr, IntPtr calibrationProgress);
  /// <summary>
  /// Held in a static field so the garbage collector does not collect the delegate while native
  /// code keeps its function pointer.
  /// </summary>
  private static SwigDelegateICalibrationProgressListenerProxy_0 swigDelegate0 = new SwigDelegateICalibrationProgressListenerProxy_0(SwigDirectoronCalibrationProgressUpdate);
  private static Type[] swigMethodTypes0 = new Type[]{ typeof(CalibrationProgressProxy) };

  /// <summary>
  /// Shared by every instance and locked on each access, since callbacks and construction or
  /// disposal can run on different threads.
  /// </summary>
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigDelegateMap = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectoronCalibrationProgressUpdate(IntPtr intPtr, IntPtr calibrationProgress) {
    GCHandle gchandle;
    lock (swigDelegateMap) {
      // A pointer that was never registered or was already removed is skipped, and so is a
      // collected listener; only the lookup runs under the lock.
      if (!swigDelegateMap.TryGetValue(intPtr, out gchandle)) return;
    }
    ICalibrationProgressListenerProxy target = (ICalibrationProgressListenerProxy)(gchandle.Target);
    // The argument is wrapped with ownership false, so disposing this wrapper never deletes the
    // native progress object.
    if (target != null) target.onCalibrationProgressUpdate(new CalibrationProgressProxy(calibrationProgress, false));
  }
}

}
