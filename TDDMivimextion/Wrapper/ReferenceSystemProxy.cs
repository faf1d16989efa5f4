/*
 * Wraps one native reference-system record that holds a frame id, a frame name, an ISO id, a
 * global EPSG id and a reference epoch. Each property crosses to native code on every get and set,
 * and after each call any exception recorded by the native side is rethrown. The default
 * constructor creates and owns a new record. The raw-pointer constructor wraps an existing one
 * with whatever ownership the caller passes.
 */
namespace TDDMivimextion.Wrapper {
using System;
using System.Runtime.InteropServices;

public class ReferenceSystemProxy : IDisposable {
  /// <summary>
  /// The handle keeps this proxy reachable for the duration of each native call that receives it.
  /// </summary>
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ReferenceSystemProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ReferenceSystemProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ReferenceSystemProxy() {
    Dispose();
  }

  /// <summary>
  /// When ownership is false, only the pointer is cleared and the native record is left alone.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          TDDMivimextionPINVOKE.delete_ReferenceSystemProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality is by native address. Two disposed proxies both hold zero and so compare equal.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ReferenceSystemProxy) {
      equal = (((ReferenceSystemProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Each read returns the current native value. Two reads can differ if native code changes the
  /// record in between.
  /// </summary>
  public int ReferenceFrameId {
    set {
      TDDMivimextionPINVOKE.ReferenceSystemProxy_ReferenceFrameId_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      int ret = TDDMivimextionPINVOKE.ReferenceSystemProxy_ReferenceFrameId_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

  /// <summary>
  /// The string is marshalled to native code on every set and copied back on every get. No managed
  /// copy is kept.
  /// </summary>
  public string ReferenceFrameName {
    set {
      TDDMivimextionPINVOKE.ReferenceSystemProxy_ReferenceFrameName_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      string ret = TDDMivimextionPINVOKE.ReferenceSystemProxy_ReferenceFrameName_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

  /// <summary>
  /// The ISO id and the global EPSG id below are independent fields. Setting one does not update
  /// the other.
  /// </summary>
  public int ReferenceISOId {
    set {
      TDDMivimextionPINVOKE.ReferenceSystemProxy_ReferenceISOId_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      int ret = TDDMivimextionPINVOKE.ReferenceSystemProxy_ReferenceISOId_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

  public int ReferenceGlobalEpsgId {
    set {
      TDDMivimextionPINVOKE.ReferenceSystemProxy_ReferenceGlobalEpsgId_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      int ret = TDDMivimextionPINVOKE.ReferenceSystemProxy_ReferenceGlobalEpsgId_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

  /// <summary>
  /// Here the epoch is a double, unlike ReferenceFrameDefinitionProxy.ReferenceEpoch, which is
  /// integer-coded.
  /// </summary>
  public double ReferenceEpoch {
    set {
      TDDMivimextionPINVOKE.ReferenceSystemProxy_ReferenceEpoch_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      double ret = TDDMivimextionPINVOKE.ReferenceSystemProxy_ReferenceEpoch_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

  /// <summary>
  /// Creates a native record with default values and takes ownership. The exception check runs
  /// after the pointer is stored, so a failed creation leaves the pointer to the finalizer.
  /// </summary>
  public ReferenceSystemProxy() : this(TDDMivimextionPINVOKE.new_ReferenceSystemProxy(), true) {
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
