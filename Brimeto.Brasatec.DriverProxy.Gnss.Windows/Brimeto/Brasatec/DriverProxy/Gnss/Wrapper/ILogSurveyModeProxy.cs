/*
 * Wraps a native log-info object that reports a survey mode. The value is read through swigCPtr,
 * while the upcast pointer held by ILogInfoProxy serves the base type; Dispose handles this level
 * before the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;
  
  public class ILogSurveyModeProxy : ILogInfoProxy {
    private HandleRef swigCPtr;
    
    internal ILogSurveyModeProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogSurveyModeProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    internal static HandleRef GetHandle(ILogSurveyModeProxy obj) {
      return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILogSurveyModeProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogSurveyModeProxy(swigCPtr);
          }
          // Zeroing the handle even for unowned objects makes later calls through this wrapper
          // pass a null pointer instead of the old address.
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool ret;
      if ((!(obj is ILogSurveyModeProxy)) || (obj == null)) { ret = false; } else
      ret = (long) ((ILogSurveyModeProxy)obj).swigCPtr.Handle.ToInt64() == (long) swigCPtr.Handle.ToInt64();
      return ret;
    }
    
    public override int GetHashCode() {
      return (int) swigCPtr.Handle.ToInt64();
    }
    
    public virtual SurveyModeProxy getSurveyMode() {
      SurveyModeProxy ret = (SurveyModeProxy)NativeBindings.ILogSurveyModeProxy_getSurveyMode(swigCPtr);
      // Pending native errors surface here as managed exceptions, taking precedence over the cast
      // survey mode.
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

  }

}
