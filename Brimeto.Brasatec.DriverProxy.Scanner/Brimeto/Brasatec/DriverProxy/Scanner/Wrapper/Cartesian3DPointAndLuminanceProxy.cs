/*
 * Wraps a native point carrying x, y, z and a luminance byte in a managed class derived from the
 * common Cartesian point proxy. The public constructor has NativeScanner create the native object,
 * and the new proxy takes ownership of it. Dispose, whether called explicitly or from the
 * finalizer, deletes it at most once and then hands on to the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Runtime.InteropServices;

public class Cartesian3DPointAndLuminanceProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.Cartesian3DPointProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base gets the upcast pointer while this class keeps the raw one, so each level talks to
  /// the native object through its own view of it.
  /// </summary>
  internal Cartesian3DPointAndLuminanceProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::Metadata.NativeScanner.Cartesian3DPointAndLuminanceProxyUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(Cartesian3DPointAndLuminanceProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~Cartesian3DPointAndLuminanceProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // swigCMemOwn is inherited, so clearing it here is also seen by base.Dispose below.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::Metadata.NativeScanner.DeleteCartesian3DPointAndLuminanceProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is Cartesian3DPointAndLuminanceProxy) {
      Cartesian3DPointAndLuminanceProxy pObj = (Cartesian3DPointAndLuminanceProxy)obj;
      equal = (pObj.swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public Cartesian3DPointAndLuminanceProxy(double x, double y, double z, byte luminance) : this(global::Metadata.NativeScanner.NewCartesian3DPointAndLuminanceProxy(x, y, z, luminance), true) {
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

}

}
