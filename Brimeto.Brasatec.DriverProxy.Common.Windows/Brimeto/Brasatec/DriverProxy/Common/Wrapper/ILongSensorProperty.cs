/*
 * Exposes a native long-valued sensor property through a proxy derived from ISensorPropertyProxy.
 * The base class holds the upcast pointer while this class keeps the original one. Dispose
 * releases this level first and then calls base.Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

public class ILongSensorProperty : ISensorPropertyProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base stores the pointer returned by the upcast call. Both handles refer to the same native
  /// object.
  /// </summary>
  public ILongSensorProperty(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.ILongSensorProperty_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ILongSensorProperty obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILongSensorProperty() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
	if (swigCMemOwn) {
	  // Clearing the inherited flag before deleting means base.Dispose finds it false and does not
	  // delete the object a second time.
	  swigCMemOwn = false;
	  BrimetoBrasatecCommonPINVOKE.delete_ILongSensorProperty(swigCPtr);
	}
	// Zeroing the handle means a repeated Dispose skips native work at this level.
	swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ILongSensorProperty)
      equal = (((ILongSensorProperty)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual long getValue() {
    long ret = BrimetoBrasatecCommonPINVOKE.ILongSensorProperty_getValue(swigCPtr);
    // A pending native error is thrown in place of returning ret.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
