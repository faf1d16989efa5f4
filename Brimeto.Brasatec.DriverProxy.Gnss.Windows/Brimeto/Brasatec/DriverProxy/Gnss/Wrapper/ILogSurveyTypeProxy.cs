/*
 * Wraps a native log-info object that reports a survey type. Calls go through swigCPtr; ownership,
 * recorded in swigCMemOwn, decides whether Dispose or the finalizer deletes the native object, and
 * both paths end in base.Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;
  
  public class ILogSurveyTypeProxy : ILogInfoProxy {
    private HandleRef swigCPtr;
    
    internal ILogSurveyTypeProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogSurveyTypeProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    internal static HandleRef GetHandle(ILogSurveyTypeProxy obj) {
      return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILogSurveyTypeProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogSurveyTypeProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        // Finalization is suppressed once this runs, so an explicit Dispose is not followed by a
        // second pass from the finalizer.
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool ret;
      if ((!(obj is ILogSurveyTypeProxy)) || (obj == null)) { ret = false; } else
      ret = (long) ((ILogSurveyTypeProxy)obj).swigCPtr.Handle.ToInt64() == (long) swigCPtr.Handle.ToInt64();
      return ret;
    }
    
    public override int GetHashCode() {
      return (int) swigCPtr.Handle.ToInt64();
    }
    
    public virtual SurveyTypeProxy getSurveyType() {
      // The native result is cast to SurveyTypeProxy, but a pending native error is thrown first
      // and the value is lost.
      SurveyTypeProxy ret = (SurveyTypeProxy)NativeBindings.ILogSurveyTypeProxy_getSurveyType(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

  }

}
