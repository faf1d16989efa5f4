/*
 * Extends the Cartesian 2D point wrapper with a z coordinate for a native 3D point. Each class
 * level stores its own private handle. This level keeps the raw 3D pointer, while
 * Cartesian2DPointProxy receives the pointer from Cartesian3DPointProxy_SWIGUpcast, so getX and
 * getY run on the 2D view and getZ runs on the 3D one.
 */
#pragma warning disable 1591

using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class Cartesian3DPointProxy : Cartesian2DPointProxy {
  private HandleRef swig_ptr;
  public Cartesian3DPointProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.Cartesian3DPointProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swig_ptr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Returns the 3D-level handle, whereas Cartesian2DPointProxy.getCPtr on the same object returns
  /// the upcast handle instead.
  /// </summary>
  public static HandleRef getCPtr(Cartesian3DPointProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swig_ptr;
  }

  ~Cartesian3DPointProxy() {
    Dispose();
  }

  public override void Dispose() {
      lock(this) {
        if(swig_ptr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_Cartesian3DPointProxy(swig_ptr);
          }
          swig_ptr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        // Disposal runs from the most derived level down. This level clears the shared ownership
        // flag before calling base.Dispose, so the Cartesian2DPointProxy level skips its own
        // delete for an object this level already freed.
        base.Dispose();
      }
  }

	public override bool Equals(Object obj) {
		bool equal = false;
		if (obj is Cartesian3DPointProxy)
	        equal = (((Cartesian3DPointProxy)obj).swig_ptr.Handle == this.swig_ptr.Handle);
	    return equal;
	}
	
	public override int GetHashCode() {
	    return (int)this.swig_ptr.Handle.ToInt64();
	}
public Cartesian3DPointProxy(double x, double y, double z) : this(BrimetoBrasatecCommonPINVOKE.new_Cartesian3DPointProxy__SWIG_0(x, y, z), true) {
  if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
}

/// <summary>
/// A null source is passed to native code as a zero pointer.
/// </summary>
public Cartesian3DPointProxy(Cartesian3DPointProxy coordinates) : this(BrimetoBrasatecCommonPINVOKE.new_Cartesian3DPointProxy__SWIG_1(Cartesian3DPointProxy.getCPtr(coordinates)), true) {
  if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
}

  public double getZ() {
    double ret = BrimetoBrasatecCommonPINVOKE.Cartesian3DPointProxy_getZ(swig_ptr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public void setZ(double z) {
    BrimetoBrasatecCommonPINVOKE.Cartesian3DPointProxy_setZ(swig_ptr, z);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }
}

}
