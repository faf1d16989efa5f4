/*
 * Wraps a native white-balance capture parameter. It lists, queries, reads and sets
 * WhiteBalanceTypeProxy values, which cross the native boundary as ints. As a root proxy it holds
 * its own ownership flag, which Dispose checks before deleting the native object exactly once.
 * Every native call is followed by a check of NativeMethods.ErrorState, and any pending error is
 * rethrown as a managed exception.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

/*
* This wrapper imports C++ classes as C# classes.
*/
public class ICaptureParameterWhiteBalanceProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True while this proxy must delete the native object. Dispose sets it to false before deleting,
  /// so a second Dispose or a later finalizer run does nothing to the native side.
  /// </summary>
  protected bool swigCMemOwn;

  public ICaptureParameterWhiteBalanceProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy maps to a zero handle, so native code receives a null pointer instead of this
  /// method throwing. HandleRef also keeps the proxy reachable for the duration of the native call.
  /// </summary>
  public static HandleRef getCPtr(ICaptureParameterWhiteBalanceProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterWhiteBalanceProxy() {
    Dispose();
  }

  /// <summary>
  /// After the delete, the handle is reset to zero whether or not this proxy owned the object, so
  /// even a non-owning proxy stops referring to the native object once disposed.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeMethods.delete_ICaptureParameterWhiteBalance(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(System.Object obj) {
  bool equal = false;
  if (obj is ICaptureParameterWhiteBalanceProxy) {
      equal = (swigCPtr.Handle == ((ICaptureParameterWhiteBalanceProxy)obj).swigCPtr.Handle);
  }
  return equal;
}

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The returned vector owns the native list it wraps, so the caller is responsible for disposing
  /// it.
  /// </summary>
  public virtual WhiteBalanceTypeVector listSupportedWhiteBalanceTypes() {
    WhiteBalanceTypeVector ret = new WhiteBalanceTypeVector(NativeMethods.ICaptureParameterWhiteBalance_listSupportedWhiteBalanceTypes(swigCPtr), true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual bool isSupported(WhiteBalanceTypeProxy whiteBalanceType) {
    bool ret = NativeMethods.ICaptureParameterWhiteBalance_isSupported(swigCPtr, (int)whiteBalanceType);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// The int is cast to the enum without validation, so unknown native values pass through as
  /// unnamed WhiteBalanceTypeProxy values.
  /// </summary>
  public virtual WhiteBalanceTypeProxy getWhiteBalanceType() {
    WhiteBalanceTypeProxy ret = (WhiteBalanceTypeProxy)NativeMethods.ICaptureParameterWhiteBalance_getWhiteBalanceType(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setWhiteBalanceType(WhiteBalanceTypeProxy whiteBalanceType) {
    NativeMethods.ICaptureParameterWhiteBalance_setWhiteBalanceType(swigCPtr, (int)whiteBalanceType);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
