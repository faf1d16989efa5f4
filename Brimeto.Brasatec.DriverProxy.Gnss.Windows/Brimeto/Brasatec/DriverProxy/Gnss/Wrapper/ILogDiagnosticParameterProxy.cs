/*
 * Exposes a native diagnostic log parameter as get/set pairs for diagnostics, corrections and
 * position interval. Each call goes straight through NativeBindings on swigCPtr and then throws
 * any exception the native layer queued. Nothing is cached on the managed side, so every getter
 * reads the native object afresh. The finalizer calls Dispose, which frees native memory only when
 * swigCMemOwn is set and then chains to ILogParameterProxy.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ILogDiagnosticParameterProxy : ILogParameterProxy {
  private HandleRef swigCPtr;

  internal ILogDiagnosticParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogDiagnosticParameterProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetCPtr(ILogDiagnosticParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogDiagnosticParameterProxy() {
    Dispose();
  
  }

  public override void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogDiagnosticParameterProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
  }

  public override bool Equals(object obj) {
    ILogDiagnosticParameterProxy swig_el = obj as ILogDiagnosticParameterProxy;
    // Equality holds only when the other object is this type or a subclass and points at the same
    // native address, so two separate proxies for one native object compare equal.
    return (swig_el != null) ? (swigCPtr.Handle.ToInt64() == swig_el.swigCPtr.Handle.ToInt64()) : false;
  }
  
  public override int GetHashCode() {
    // Casting the 64-bit address to int keeps only its low 32 bits; equal addresses still give
    // equal hashes, which keeps this consistent with Equals.
    return (int)swigCPtr.Handle.ToInt64();
  }
  
  public virtual bool getDiagnostics() {
    bool ret = NativeBindings.ILogDiagnosticParameterProxy_getDiagnostics(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setDiagnostics(bool on) {
    NativeBindings.ILogDiagnosticParameterProxy_setDiagnostics(swigCPtr, on);
    // The exception check also runs after setters, so a native failure during the set surfaces
    // here as a managed exception.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual bool getCorrections() {
    bool ret = NativeBindings.ILogDiagnosticParameterProxy_getCorrections(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setCorrections(bool on) {
    NativeBindings.ILogDiagnosticParameterProxy_setCorrections(swigCPtr, on);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The interval is passed through as given; this wrapper applies no range check, so any limits
  /// lie with the native side.
  /// </summary>
  public virtual void setPositionInterval(double positionInterval) {
    NativeBindings.ILogDiagnosticParameterProxy_setPositionInterval(swigCPtr, positionInterval);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual double getPositionInterval() {
    double ret = NativeBindings.ILogDiagnosticParameterProxy_getPositionInterval(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
