/*
 * Wraps a native log-info object that reports a survey motion state. It holds the unconverted
 * native pointer for its own calls, hands an upcast one to ILogInfoProxy, deletes the native
 * object only when it owns it, and defines equality and hashing by native address.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;
  
  public class ILogSurveyMotionStateProxy : ILogInfoProxy {
    private HandleRef swigCPtr;
    
    internal ILogSurveyMotionStateProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogSurveyMotionStateProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    /// <summary>
    /// Null yields a zero handle, letting callers pass a missing wrapper to native code as a null
    /// pointer.
    /// </summary>
    internal static HandleRef GetHandle(ILogSurveyMotionStateProxy obj) {
      return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILogSurveyMotionStateProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogSurveyMotionStateProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool ret;
      if ((!(obj is ILogSurveyMotionStateProxy)) || (obj == null)) { ret = false; } else
      ret = (long) ((ILogSurveyMotionStateProxy)obj).swigCPtr.Handle.ToInt64() == (long) swigCPtr.Handle.ToInt64();
      return ret;
    }
    
    public override int GetHashCode() {
      // The hash is the address truncated to int; for 0x7F0000001000 it keeps the low 32 bits,
      // 0x1000.
      return (int) swigCPtr.Handle.ToInt64();
    }
    
    public virtual SurveyMotionStateProxy getSurveyMotionState() {
      SurveyMotionStateProxy ret = (SurveyMotionStateProxy)NativeBindings.ILogSurveyMotionStateProxy_getSurveyMotionState(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

  }

}
