/*
 * Wraps a native measurement settings object that is built from a measurement type, optionally
 * with a parameter vector, and reads both back. Identity comes from the native pointer: Equals and
 * GetHashCode use the handle, and Dispose frees the native object only when this wrapper owns it,
 * then zeroes the handle.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class MeasurementSettingsProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal MeasurementSettingsProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Null maps to a zero handle so a missing settings object can still be passed to native code.
  /// </summary>
  internal static HandleRef GetSettingsHandle(MeasurementSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~MeasurementSettingsProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_MeasurementSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// True only when both wrappers hold the same native pointer, whatever the contents; two disposed
  /// wrappers both hold zero and so compare equal.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is MeasurementSettingsProxy) {
      MeasurementSettingsProxy p = (MeasurementSettingsProxy)obj;
      equal = (p.swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  /// <summary>
  /// Uses the low 32 bits of the pointer, which keeps it consistent with Equals, since equal
  /// handles give equal hashes.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public MeasurementSettingsProxy(MeasurementTypeProxy type) : this(NativeBindings.CSharp_new_MeasurementSettingsProxy__SWIG_0((int)type), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// A null parameter vector reaches native code as a zero handle via GetVectorHandle.
  /// </summary>
  public MeasurementSettingsProxy(MeasurementTypeProxy type, MeasurementParameterVector parameter) : this(NativeBindings.CSharp_new_MeasurementSettingsProxy__SWIG_1((int)type, MeasurementParameterVector.GetVectorHandle(parameter)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The native int is cast back to the enum without validation, so an undefined value still
  /// converts.
  /// </summary>
  public MeasurementTypeProxy getMeasurementType() {
    int ret = NativeBindings.CSharp_MeasurementSettingsProxy_getMeasurementType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (MeasurementTypeProxy)ret;
  }

  /// <summary>
  /// Each call wraps a new pointer with ownership true, so the caller must dispose the returned
  /// vector; unlike GetRange, a zero pointer is not turned into null.
  /// </summary>
  public MeasurementParameterVector getMeasurementParameter() {
    MeasurementParameterVector ret = new MeasurementParameterVector(NativeBindings.CSharp_MeasurementSettingsProxy_getMeasurementParameter(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
