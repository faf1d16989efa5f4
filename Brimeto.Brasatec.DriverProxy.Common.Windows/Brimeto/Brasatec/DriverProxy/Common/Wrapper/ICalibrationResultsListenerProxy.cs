/*
 * Lets managed code receive calibration-result callbacks from native code by subclassing this
 * listener and overriding calibrationResults. On construction a native listener is created and a
 * static delegate is handed to it; if the subclass overrides calibrationResults, a weak handle to
 * the instance is stored in a static dictionary keyed by the native pointer. When native code
 * calls back, the static dispatcher looks up that pointer and invokes the managed override.
 * Dispose deletes the owned native listener and removes the dictionary entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;


public partial class ICalibrationResultsListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle, so the dictionary entry does not keep this listener alive.
  /// </summary>
  private GCHandle gch;

  public ICalibrationResultsListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICalibrationResultsListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationResultsListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ICalibrationResultsListenerProxy(swigCPtr);
          // Removing the entry makes later callbacks for this pointer return without dispatching.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(Object obj) {
    // Two wrappers are equal when they wrap the same native pointer, whatever their managed
    // identity.
    return (obj is ICalibrationResultsListenerProxy) && (((ICalibrationResultsListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void calibrationResults(CalibrationResultsEventProxy arg0) {
    BrimetoBrasatecCommonPINVOKE.ICalibrationResultsListenerProxy_calibrationResults(swigCPtr, CalibrationResultsEventProxy.getCPtr(arg0));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// The native object must exist before connecting, because registration and the connect call both
  /// use its pointer.
  /// </summary>
  public ICalibrationResultsListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_ICalibrationResultsListenerProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnect();
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = this.GetType().GetMethod(methodName, System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, methodTypes, null);
    // True only when the method found is declared below this class, i.e. a subclass overrides it;
    // a plain instance is therefore never registered.
    bool hasDerivedMethod = methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(ICalibrationResultsListenerProxy));
    return hasDerivedMethod;
  }

  private void SwigDirectorConnect() {
    gch = GCHandle.Alloc(this, GCHandleType.Weak);
    if (SwigDerivedClassHasMethod("calibrationResults", swigMethodTypes0)) {
      lock(SwigDictionaryOfWeakRefs) {
        SwigDictionaryOfWeakRefs.Add(swigCPtr.Handle, gch);
      }
    }
    BrimetoBrasatecCommonPINVOKE.ICalibrationResultsListenerProxy_director_connect(swigCPtr, static_swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock(SwigDictionaryOfWeakRefs) {
      SwigDictionaryOfWeakRefs.Remove(swigCPtr.Handle);
    }
  }

  private static void SwigDirectorcalibrationResults(IntPtr intPtr, IntPtr arg0) {
    GCHandle swigWeakPointer;
    lock(SwigDictionaryOfWeakRefs) {
      // Unregistered or disposed pointers are ignored.
      if (!SwigDictionaryOfWeakRefs.TryGetValue(intPtr, out swigWeakPointer)) return;
    }
    ICalibrationResultsListenerProxy swigDirector = (ICalibrationResultsListenerProxy)swigWeakPointer.Target;
    // Target is null once the listener was collected; the event proxy is created with ownership
    // false.
    if (swigDirector != null) swigDirector.calibrationResults(new CalibrationResultsEventProxy(arg0, false));
  }

  public delegate void SwigDelegateICalibrationResultsListenerProxy_0(IntPtr intPtr, IntPtr arg0);

  /// <summary>
  /// Held in a static field so the delegate stays reachable while native code keeps its function
  /// pointer.
  /// </summary>
  private static SwigDelegateICalibrationResultsListenerProxy_0 static_swigDelegate0 = new SwigDelegateICalibrationResultsListenerProxy_0(SwigDirectorcalibrationResults);

  private static Type[] swigMethodTypes0 = new Type[] { typeof(CalibrationResultsEventProxy) };

  private static System.Collections.Generic.Dictionary< IntPtr, GCHandle > SwigDictionaryOfWeakRefs = new System.Collections.Generic.Dictionary< IntPtr, GCHandle >();
}

}
