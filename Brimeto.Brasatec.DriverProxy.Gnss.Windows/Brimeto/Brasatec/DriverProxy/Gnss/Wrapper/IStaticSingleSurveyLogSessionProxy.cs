/*
 * Wraps a native static single survey log session and adds no operations beyond those inherited
 * from ISurveyLogSessionProxy. It keeps its own native pointer while the base keeps the upcast
 * one, and it ties disposal, equality and hashing to that pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
public class IStaticSingleSurveyLogSessionProxy : ISurveyLogSessionProxy {
  private System.Runtime.InteropServices.HandleRef swigCPtr;

  internal IStaticSingleSurveyLogSessionProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.IStaticSingleSurveyLogSession_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IStaticSingleSurveyLogSessionProxy obj) {
    return (obj == null) ? new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IStaticSingleSurveyLogSessionProxy() {
    Dispose();
  }


  /// <summary>
  /// Deletes the native session only when owned, clearing ownership first so the finalizer cannot
  /// delete it twice, and then disposes the base.
  /// </summary>
  public override void Dispose() {

    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IStaticSingleSurveyLogSession(swigCPtr);
        }
        swigCPtr = new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public  override bool Equals(object obj) {
    bool equal = false;
    if (obj is IStaticSingleSurveyLogSessionProxy) {
      equal = (this.swigCPtr.Handle.ToInt64() == ((IStaticSingleSurveyLogSessionProxy)obj).swigCPtr.Handle.ToInt64());
    }
    return equal;
  }


  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
}
}
