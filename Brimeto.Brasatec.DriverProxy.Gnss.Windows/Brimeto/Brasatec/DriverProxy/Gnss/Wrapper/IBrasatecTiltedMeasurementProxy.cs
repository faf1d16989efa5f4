/*
 * Wraps a native tilted-measurement object. It reports the tilt sensor calibration state and the
 * streaming state, registers position and streaming-state listeners, and starts and stops
 * positioning. Every call passes the stored native pointer to a NativeBindings function and then
 * rethrows any exception the native side left pending. Enum results come back as int and are cast
 * to the proxy enum only after that check. getBrasatecTiltedMeasurement yields non-owning proxies,
 * and Dispose deletes the native object only for an owning instance.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
public class IBrasatecTiltedMeasurementProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  /// <summary>
  /// Native pointer of the derived type, zeroed by Dispose.
  /// </summary>
  private System.Runtime.InteropServices.HandleRef swigCPtr;

  /// <summary>
  /// The base class receives the upcast pointer and this class the original one, so both levels can
  /// call their own native functions on the same object.
  /// </summary>
  internal IBrasatecTiltedMeasurementProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.IBrasatecTiltedMeasurement_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IBrasatecTiltedMeasurementProxy obj) {
    return (obj == null) ? new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecTiltedMeasurementProxy() {
    Dispose();
  }


  /// <summary>
  /// Runs under lock(this). The ownership flag drops before the delete and the handle is zeroed
  /// after it, so a later call or the finalizer does nothing further to the native object.
  /// base.Dispose runs last.
  /// </summary>
  public override void Dispose() {

    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IBrasatecTiltedMeasurement(swigCPtr);
        }
        swigCPtr = new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Compares native addresses, not managed references. After Dispose the handle is zero, so two
  /// disposed proxies of this type compare equal.
  /// </summary>
  public  override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecTiltedMeasurementProxy) {
      equal = (this.swigCPtr.Handle.ToInt64() == ((IBrasatecTiltedMeasurementProxy)obj).swigCPtr.Handle.ToInt64());
    }
    return equal;
  }


  /// <summary>
  /// Low 32 bits of the address, which keeps it consistent with Equals because equal proxies share
  /// an address.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  public virtual TiltSensorCalibrationStateProxy getTiltSensorCalibrationState() {
    // The cast to the enum happens after the pending-exception check. A C# enum cast does not
    // validate, so an int with no named member passes through unchanged.
    int ret = global::App.Gnss.NativeBindings.IBrasatecTiltedMeasurement_getTiltSensorCalibrationState(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return (TiltSensorCalibrationStateProxy)ret;
  }

  public virtual void addPositionListener(IPositionListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecTiltedMeasurement_addPositionListener(swigCPtr, IPositionListenerProxy.GetCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removePositionListener(IPositionListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecTiltedMeasurement_removePositionListener(swigCPtr, IPositionListenerProxy.GetCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addStreamingStateChangedListener(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy listener) {
    // The listener proxy from the common namespace exposes its pointer through getCPtr, unlike the
    // Gnss listener proxies.
    global::App.Gnss.NativeBindings.IBrasatecTiltedMeasurement_addStreamingStateChangedListener(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy.getCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeStreamingStateChangedListener(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecTiltedMeasurement_removeStreamingStateChangedListener(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy.getCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.StreamingStateProxy getStreamingState() {
    int ret = global::App.Gnss.NativeBindings.IBrasatecTiltedMeasurement_getStreamingState(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.StreamingStateProxy)ret;
  }

  public virtual void startPositioning() {
    global::App.Gnss.NativeBindings.IBrasatecTiltedMeasurement_startPositioning(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void stopPositioning() {
    global::App.Gnss.NativeBindings.IBrasatecTiltedMeasurement_stopPositioning(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecTiltedMeasurementProxy getBrasatecTiltedMeasurement(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.getBrasatecTiltedMeasurement(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    // Returns null when native code yields a zero pointer. Otherwise it returns a proxy that does
    // not delete the native object.
    IBrasatecTiltedMeasurementProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecTiltedMeasurementProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}
}
