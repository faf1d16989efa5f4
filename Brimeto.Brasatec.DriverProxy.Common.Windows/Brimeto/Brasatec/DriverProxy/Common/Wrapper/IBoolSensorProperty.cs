/*
 * Wraps a native boolean sensor property as a managed ISensorPropertyProxy, reads its value
 * through BrimetoBrasatecCommonPINVOKE and rethrows any exception the native call left pending. As
 * in IBatteryProxy, the native object is deleted only when owned, and equality compares native
 * addresses.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

/// <summary>
/// Bool Sensor property. 
/// </summary>
public class IBoolSensorProperty : ISensorPropertyProxy {

  private HandleRef swigCPtr;

  public IBoolSensorProperty(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBoolSensorProperty_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBoolSensorProperty obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBoolSensorProperty() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // The ownership flag is cleared before the delete, so a later Dispose, including the one
          // the finalizer runs, cannot delete the native object twice.
          BrimetoBrasatecCommonPINVOKE.delete_IBoolSensorProperty(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj)
  {
    return obj is IBoolSensorProperty && this.swigCPtr.Handle.ToInt64() == ((IBoolSensorProperty)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
    // The 64-bit address is cut down to an int, so distinct native objects may share a hash code.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

/// <summary>
/// Return the value. 
/// </summary>
public virtual bool getValue() {
    bool ret = BrimetoBrasatecCommonPINVOKE.IBoolSensorProperty_getValue(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
