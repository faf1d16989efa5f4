/*
 * Exposes a native logged baseline-length value as a double through a getter and setter. It sits
 * on the ILogInfoProxy wrapper with the same ownership and disposal chain as the link parameter
 * wrappers, deleting the native object only when owned.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILogAchievedBaselineLengthProxy : ILogInfoProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The upcast pointer goes to ILogInfoProxy while this class keeps the original for its own
  /// native calls.
  /// </summary>
  internal ILogAchievedBaselineLengthProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogAchievedBaselineLengthProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ILogAchievedBaselineLengthProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogAchievedBaselineLengthProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          App.Gnss.NativeBindings.delete_ILogAchievedBaselineLengthProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(Object obj) {
    if  (!(obj is ILogAchievedBaselineLengthProxy))
      return false;
    return swigCPtr.Handle.ToInt64() == ((ILogAchievedBaselineLengthProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Each call reads from native code and nothing is cached, so a value set elsewhere appears on
  /// the next read.
  /// </summary>
  public virtual double getAchievedBaselineLength() {
    double ret = App.Gnss.NativeBindings.ILogAchievedBaselineLengthProxy_getAchievedBaselineLength(swigCPtr);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// No range check is made here, so any double, including NaN or a negative value, goes to native
  /// code; a failure recorded there is thrown after the call.
  /// </summary>
  public virtual void setAchievedBaselineLength(double baseLineLength) {
    App.Gnss.NativeBindings.ILogAchievedBaselineLengthProxy_setAchievedBaselineLength(swigCPtr, baseLineLength);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

}

}
