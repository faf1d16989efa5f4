/*
 * Wraps a native data-update object built from an observation container and hands that container
 * back as a managed wrapper. The wrapper owns and deletes the native object its public constructor
 * creates, rethrows any pending native exception after each call, and defines equality by native
 * pointer so two wrappers around the same native object compare equal.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
public class DataUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  internal DataUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(DataUpdateProxy obj) {
    return obj == null ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~DataUpdateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_DataUpdateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality is by native address: a null or non-DataUpdateProxy argument gives false, and two
  /// disposed wrappers, both holding a zero handle, compare equal.
  /// </summary>
  public override bool Equals(object obj) {
    bool result;
    DataUpdateProxy dataUpdateProxy = obj as DataUpdateProxy;
    if (dataUpdateProxy == null) {
      result = false;
    } else {
      IntPtr handle = dataUpdateProxy.swigCPtr.Handle;
      result = handle.ToInt64() == swigCPtr.Handle.ToInt64();
    }
    return result;
  }

  /// <summary>
  /// Hashes the same handle that Equals compares, so wrappers that are equal always give equal hash
  /// codes.
  /// </summary>
  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

  public DataUpdateProxy(TSObservationContainerProxy observationContainer) : this(NativeBindings.CSharp_new_DataUpdateProxy(TSObservationContainerProxy.GetHandle(observationContainer)), true) {
    if (NativeBindings.PendingException.HasPendingException) {
      throw NativeBindings.PendingException.TakePendingException();
    }
  }

  public TSObservationContainerProxy getObservationContainer() {
    // The returned wrapper is created with ownership false, so disposing it never deletes the
    // native container.
    TSObservationContainerProxy result = new TSObservationContainerProxy(NativeBindings.CSharp_DataUpdateProxy_getObservationContainer(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) {
      throw NativeBindings.PendingException.TakePendingException();
    }

    return result;
  }
}
}
