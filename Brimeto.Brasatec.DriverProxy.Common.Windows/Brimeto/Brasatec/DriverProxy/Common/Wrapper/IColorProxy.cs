/*
 * Wraps a native color object held by pointer, calling BrimetoBrasatecCommonPINVOKE to create it,
 * delete it and get its RGB color model. An ownership flag decides whether Dispose, also run by
 * the finalizer, frees the native object.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
  using System;
  using System.Runtime.InteropServices;

  public class IColorProxy : IDisposable {
    private HandleRef swigCPtr;
    /// <summary>
    /// When true, this wrapper deletes the native object. Dispose clears it before deleting, so
    /// later calls skip the delete.
    /// </summary>
    protected bool swigCMemOwn;

    public IColorProxy(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new HandleRef(this, cPtr);
    }

    public static HandleRef getCPtr(IColorProxy obj) {
      // A null wrapper gives a zero handle, so the native call gets a null pointer.
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~IColorProxy() {
      Dispose();
    }

    public virtual void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IColorProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
        GC.SuppressFinalize(this);
      }
    }

    public override bool Equals(object obj) {
      return obj is IColorProxy && swigCPtr.Handle.ToInt64() == ((IColorProxy)obj).swigCPtr.Handle.ToInt64();
    }

    public override int GetHashCode() {
      // Truncates the 64-bit address to int, so wrappers that are Equal always share a hash.
      return (int)swigCPtr.Handle.ToInt64();
    }    

    public static IRGBColorModelProxy getRGBColorModel(IColorProxy color) {
      IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IColorProxy_getRGBColorModel(IColorProxy.getCPtr(color));
      // The wrapper is made non-owning, so disposing it never deletes the native model.
      IRGBColorModelProxy ret = (cPtr == IntPtr.Zero) ? null : new IRGBColorModelProxy(cPtr, false);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    public IColorProxy() : this(BrimetoBrasatecCommonPINVOKE.new_IColorProxy(), true) {
      // A native error is stored as a pending exception and thrown here once the call returns.
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }

  }

}
