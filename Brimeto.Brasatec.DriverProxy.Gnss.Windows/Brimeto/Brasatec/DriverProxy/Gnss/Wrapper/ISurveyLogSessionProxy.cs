/*
 * Wraps a native survey log session in a managed object. Each method passes the stored native
 * address to a NativeBindings call and turns any returned address into a wrapper, or null for a
 * zero address. It then rethrows any exception the native side left pending before returning. Each
 * returned wrapper is marked owning or non-owning, which decides whether disposing it deletes the
 * native object. Static helpers turn a session into more specific session kinds.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;

public class ISurveyLogSessionProxy : IDisposable {
  /// <summary>
  /// Native address of the session; Dispose sets it to zero, and later calls then pass a zero
  /// handle to native code.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object on Dispose; it is taken from the
  /// constructor argument and cleared before the delete, so the delete happens at most once.
  /// </summary>
  protected bool swigCMemOwn;
  
  internal ISurveyLogSessionProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  /// <summary>
  /// Lets the static helpers accept a null session: null becomes a zero handle instead of causing a
  /// NullReferenceException.
  /// </summary>
  internal static HandleRef GetSessionHandle(ISurveyLogSessionProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }
  
  /// <summary>
  /// Runs the same Dispose logic for wrappers that were never disposed explicitly.
  /// </summary>
  ~ISurveyLogSessionProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // Because of the lock, and because the ownership flag is cleared before the delete, a second
    // Dispose from user code or the finalizer finds a zero handle and deletes nothing.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          App.Gnss.NativeBindings.delete_ISurveyLogSessionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Called even when the handle is already zero, so once Dispose has run the finalizer no
      // longer runs.
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality means the same native object: two wrappers around one address are equal, and any two
  /// disposed wrappers are equal because both hold zero.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ISurveyLogSessionProxy) {
      System.IntPtr objPtr = ((ISurveyLogSessionProxy)obj).swigCPtr.Handle;
      equal = (objPtr == swigCPtr.Handle);
    } else {
        equal = false;
    }

    return equal;
  }

  public override int GetHashCode()
  {
       // Keeps only the low 32 bits of the address in the default unchecked context, so
       // 0x100000010 hashes to 16; equal handles still give equal hashes, as Equals requires.
       return (int)swigCPtr.Handle.ToInt64(); 
  }
    
  public virtual LogSettingsProxy getCurrentLogSettings() {
    IntPtr cPtr = App.Gnss.NativeBindings.ISurveyLogSessionProxy_getCurrentLogSettings(swigCPtr);
    // Built with ownership false, so disposing the returned settings never deletes the native
    // object.
    LogSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new LogSettingsProxy(cPtr, false);
    // Checked after the wrapper is built, so if the native call failed, the wrapper is dropped and
    // the pending exception is thrown instead.
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual SurveyLogSessionTypeProxy getSurveyLogSessionType() {
    // The native integer is cast straight to the enum, so a value with no matching member is
    // passed through without a check.
    SurveyLogSessionTypeProxy ret = (SurveyLogSessionTypeProxy)App.Gnss.NativeBindings.ISurveyLogSessionProxy_getSurveyLogSessionType(swigCPtr);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void addLogInfoListener(ILogInfoListenerProxy listener) {
    // The listener reaches native code only as its native address, so removeLogInfoListener
    // identifies it by that same address.
    App.Gnss.NativeBindings.ISurveyLogSessionProxy_addLogInfoListener(swigCPtr, ILogInfoListenerProxy.GetCPtr(listener));
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeLogInfoListener(ILogInfoListenerProxy listener) {
    App.Gnss.NativeBindings.ISurveyLogSessionProxy_removeLogInfoListener(swigCPtr, ILogInfoListenerProxy.GetCPtr(listener));
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual ReceiverFileInfoProxy getLogFileInfo() {
    IntPtr cPtr = App.Gnss.NativeBindings.ISurveyLogSessionProxy_getLogFileInfo(swigCPtr);
    ReceiverFileInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new ReceiverFileInfoProxy(cPtr, false);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual ILogParameterProxy createSessionLogParameter(LogParameterTypeProxy logParameterType) {
    // The enum is passed to native code as its int value.
    IntPtr cPtr = App.Gnss.NativeBindings.ISurveyLogSessionProxy_createSessionLogParameter(swigCPtr, (int)logParameterType);
    // Unlike the getters, this wrapper is owning, so disposing it, or its finalizer, deletes the
    // native parameter object.
    ILogParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogParameterProxy(cPtr, true);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual LogParameterTypeVector listSupportedSessionLogParameterTypes() {
    // The vector wrapper takes ownership of the native list it is given.
    LogParameterTypeVector ret = new LogParameterTypeVector(App.Gnss.NativeBindings.ISurveyLogSessionProxy_listSupportedSessionLogParameterTypes(swigCPtr), true);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupportedSessionLogParameterType(LogParameterTypeProxy logParameterType) {
    bool ret = App.Gnss.NativeBindings.ISurveyLogSessionProxy_isSupportedSessionLogParameterType(swigCPtr, (int)logParameterType);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }
  
  public static IFastStaticSurveyLogSessionProxy getFastStaticSurveyLogSession(ISurveyLogSessionProxy iObj) {
    // Static so a null session can be passed, which becomes a zero handle; the result is a
    // non-owning wrapper, or null when native code returns a zero address.
    IntPtr cPtr = App.Gnss.NativeBindings.ISurveyLogSessionProxy_getFastStaticSurveyLogSession(ISurveyLogSessionProxy.GetSessionHandle(iObj));
    IFastStaticSurveyLogSessionProxy ret = (cPtr == IntPtr.Zero) ? null : new IFastStaticSurveyLogSessionProxy(cPtr, false);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }
  
  public static IStaticSingleSurveyLogSessionProxy getStaticSingleSurveyLogSession(ISurveyLogSessionProxy iObj) {
    // Same pattern as getFastStaticSurveyLogSession, for the static single session kind.
    IntPtr cPtr = App.Gnss.NativeBindings.ISurveyLogSessionProxy_getStaticSingleSurveyLogSession(ISurveyLogSessionProxy.GetSessionHandle(iObj));
    IStaticSingleSurveyLogSessionProxy ret = (cPtr == IntPtr.Zero) ? null : new IStaticSingleSurveyLogSessionProxy(cPtr, false);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }
  
  public static IScheduledStaticSingleSurveyLogSessionProxy getScheduledStaticSingleSurveyLogSession(ISurveyLogSessionProxy iObj) {
    // Same pattern as getFastStaticSurveyLogSession, for the scheduled static single session kind.
    IntPtr cPtr = App.Gnss.NativeBindings.ISurveyLogSessionProxy_getScheduledStaticSingleSurveyLogSession(ISurveyLogSessionProxy.GetSessionHandle(iObj));
    IScheduledStaticSingleSurveyLogSessionProxy ret = (cPtr == IntPtr.Zero) ? null : new IScheduledStaticSingleSurveyLogSessionProxy(cPtr, false);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
