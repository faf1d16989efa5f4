/*
 * Wraps a native RGB color with three byte channels, each read or set through its own native entry
 * point. The three-byte constructor creates a native color that the wrapper owns. The pointer
 * constructor wraps an existing one, passing the base class an upcast pointer and keeping the
 * original for its own calls. Each accessor rethrows pending native exceptions right after the
 * call. Dispose releases this class's side before calling the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class RGBColorModelProxy : IRGBColorModelProxy {
  private HandleRef swigCPtr;

  public RGBColorModelProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.RGBColorModelProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(RGBColorModelProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~RGBColorModelProxy() {
    Dispose();
  }

  /// <summary>
  /// The ownership flag is cleared before the delete, so neither a repeated Dispose nor the
  /// finalizer deletes the color twice.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_RGBColorModelProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Two wrappers are equal only when both are RGBColorModelProxy and wrap the same native address.
  /// </summary>
  public override bool Equals(object obj) { 
    bool equal = false;
    if (obj is RGBColorModelProxy) 
      equal = (swigCPtr.Handle == ((RGBColorModelProxy)obj).swigCPtr.Handle);

    return equal; 
  }

  /// <summary>
  /// Truncates the address to an int, so equal wrappers always share a hash.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  /// <summary>
  /// Byte parameters limit each channel to 0 to 255; a caller holding 300 must narrow it before
  /// calling.
  /// </summary>
  public RGBColorModelProxy(byte red, byte green, byte blue) : this(BrimetoBrasatecCommonPINVOKE.new_RGBColorModelProxy(red, green, blue), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public override byte getRed() {
    byte ret = BrimetoBrasatecCommonPINVOKE.RGBColorModelProxy_getRed(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// The setters override base members, so code holding an IRGBColorModelProxy reaches these native
  /// setters.
  /// </summary>
  public override void setRed(byte red) {
    BrimetoBrasatecCommonPINVOKE.RGBColorModelProxy_setRed(swigCPtr, red);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public override byte getGreen() {
    byte ret = BrimetoBrasatecCommonPINVOKE.RGBColorModelProxy_getGreen(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public override void setGreen(byte green) {
    BrimetoBrasatecCommonPINVOKE.RGBColorModelProxy_setGreen(swigCPtr, green);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public override byte getBlue() {
    byte ret = BrimetoBrasatecCommonPINVOKE.RGBColorModelProxy_getBlue(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public override void setBlue(byte blue) {
    BrimetoBrasatecCommonPINVOKE.RGBColorModelProxy_setBlue(swigCPtr, blue);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
