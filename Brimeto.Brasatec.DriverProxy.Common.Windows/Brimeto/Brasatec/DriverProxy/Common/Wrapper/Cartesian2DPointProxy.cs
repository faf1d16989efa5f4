/*
 * Wraps a native Cartesian 2D point with x and y coordinates, as a subclass of I2DPointProxy. The
 * raw pointer is kept here, while the base class receives the pointer converted by
 * Cartesian2DPointProxy_SWIGUpcast, so each class level holds its own view of the same native
 * object. Coordinates are read and written through native calls, and each call is followed by a
 * check for a pending native exception.
 */
#pragma warning disable 1591

using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class Cartesian2DPointProxy : I2DPointProxy {
  private HandleRef swig_ptr;
  /// <summary>
  /// The base wrapper gets the upcast pointer and the ownership flag, while this class keeps the
  /// unconverted pointer that its own native calls and getCPtr use.
  /// </summary>
  public Cartesian2DPointProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.Cartesian2DPointProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swig_ptr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(Cartesian2DPointProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swig_ptr;
  }

  ~Cartesian2DPointProxy() {
    Dispose();
  }

  public override void Dispose() {
      lock(this) {
        if(swig_ptr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            // The inherited ownership flag is cleared before the delete, so base.Dispose, called
            // afterwards, sees the flag already false.
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_Cartesian2DPointProxy(swig_ptr);
          }
          swig_ptr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
  }

	public override bool Equals(Object obj) {
		bool equal = false;
		if (obj is Cartesian2DPointProxy)
	        equal = (((Cartesian2DPointProxy)obj).swig_ptr.Handle == this.swig_ptr.Handle);
	    return equal;
	}
	
	public override int GetHashCode() {
	    return (int)this.swig_ptr.Handle.ToInt64();
	}
public Cartesian2DPointProxy(double x, double y) : this(BrimetoBrasatecCommonPINVOKE.new_Cartesian2DPointProxy__SWIG_0(x, y), true) {
  if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
}

/// <summary>
/// Copies the point through native code into a new point that this wrapper owns; the source wrapper
/// and its ownership are left unchanged.
/// </summary>
public Cartesian2DPointProxy(Cartesian2DPointProxy coordinates) : this(BrimetoBrasatecCommonPINVOKE.new_Cartesian2DPointProxy__SWIG_1(Cartesian2DPointProxy.getCPtr(coordinates)), true) {
  if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
}

  public double getX() {
    double ret = BrimetoBrasatecCommonPINVOKE.Cartesian2DPointProxy_getX(swig_ptr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public void setX(double xV) {
    BrimetoBrasatecCommonPINVOKE.Cartesian2DPointProxy_setX(swig_ptr, xV);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public double getY() {
    double ret = BrimetoBrasatecCommonPINVOKE.Cartesian2DPointProxy_getY(swig_ptr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public void setY(double yV) {
    BrimetoBrasatecCommonPINVOKE.Cartesian2DPointProxy_setY(swig_ptr, yV);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
