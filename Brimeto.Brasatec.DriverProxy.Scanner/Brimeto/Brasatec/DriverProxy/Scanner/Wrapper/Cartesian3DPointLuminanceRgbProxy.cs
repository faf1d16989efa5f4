/*
 * Wraps a native point that adds red, green and blue bytes to the point-and-luminance proxy it
 * derives from. Either public constructor builds the native object through NativeScanner and gives
 * the new proxy ownership of it. One takes the three channel bytes separately and the other takes
 * an RGB color model proxy. Dispose deletes this level's native object once, clears the handle,
 * then runs the parent chain's Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Runtime.InteropServices;

public class Cartesian3DPointLuminanceRgbProxy : Cartesian3DPointAndLuminanceProxy {
  private HandleRef swigCPtr;

  internal Cartesian3DPointLuminanceRgbProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::Metadata.NativeScanner.Cartesian3DPointLuminanceRgbProxyUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(Cartesian3DPointLuminanceRgbProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~Cartesian3DPointLuminanceRgbProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Ownership is cleared before the delete call so the parent Dispose, which reads the same
        // inherited flag, does not see the object as still owned.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::Metadata.NativeScanner.DeleteCartesian3DPointLuminanceRgbProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is Cartesian3DPointLuminanceRgbProxy) {
      Cartesian3DPointLuminanceRgbProxy pObj = (Cartesian3DPointLuminanceRgbProxy)obj;
      equal = (pObj.swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    // Equal handles give equal hashes; in a 64-bit process the cast keeps only the low 32 bits of
    // the address.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public Cartesian3DPointLuminanceRgbProxy(double x, double y, double z, byte luminance, byte red, byte green, byte blue) : this(global::Metadata.NativeScanner.NewCartesian3DPointLuminanceRgbProxy(x, y, z, luminance, red, green, blue), true) {
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  /// <summary>
  /// The color model crosses to native only as its handle via getCPtr; the proxy argument itself is
  /// not stored here.
  /// </summary>
  public Cartesian3DPointLuminanceRgbProxy(double x, double y, double z, byte luminance, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IRGBColorModelProxy rgbColorModel) : this(global::Metadata.NativeScanner.NewCartesian3DPointLuminanceRgbProxyFromPoint(x, y, z, luminance, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IRGBColorModelProxy.getCPtr(rgbColorModel)), true) {
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

}

}
