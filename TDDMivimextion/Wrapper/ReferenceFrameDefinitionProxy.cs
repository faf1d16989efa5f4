/*
 * Wraps one native frame-definition record with three read-write fields: a system id, a
 * reference-epoch value and a numeric epoch. Nothing is stored on the managed side. Each get or
 * set crosses to native code and then rethrows any pending native exception. Instances are passed
 * by handle to the constructor and setter of CoordinateMivimextionProxy.
 */
namespace TDDMivimextion.Wrapper {
using System;
using System.Runtime.InteropServices;

public class ReferenceFrameDefinitionProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ReferenceFrameDefinitionProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ReferenceFrameDefinitionProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ReferenceFrameDefinitionProxy() {
    Dispose();
  }

  /// <summary>
  /// Disposal deletes the native record only when this proxy owns it, and it runs the delete at
  /// most once. A second call finds a zero handle.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          TDDMivimextionPINVOKE.delete_ReferenceFrameDefinitionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ReferenceFrameDefinitionProxy) {
      equal = (((ReferenceFrameDefinitionProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  /// <summary>
  /// The low 32 bits of the native address are used as the hash.
  /// </summary>
  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public int SystemId {
    set {
      // The value is written into the native record at once. A later get returns whatever the
      // native side stores.
      TDDMivimextionPINVOKE.ReferenceFrameDefinitionProxy_SystemId_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      int ret = TDDMivimextionPINVOKE.ReferenceFrameDefinitionProxy_SystemId_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

  /// <summary>
  /// The native field is an integer. Values are cast to int on set and cast back to the proxy type
  /// on get.
  /// </summary>
  public RefrenceFrameEpochProxy ReferenceEpoch {
    set {
      TDDMivimextionPINVOKE.ReferenceFrameDefinitionProxy_ReferenceEpoch_set(swigCPtr, (int)value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      RefrenceFrameEpochProxy ret = (RefrenceFrameEpochProxy)TDDMivimextionPINVOKE.ReferenceFrameDefinitionProxy_ReferenceEpoch_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

  /// <summary>
  /// This field is a plain double, separate from the integer-coded ReferenceEpoch above.
  /// </summary>
  public double Epoch {
    set {
      TDDMivimextionPINVOKE.ReferenceFrameDefinitionProxy_Epoch_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      double ret = TDDMivimextionPINVOKE.ReferenceFrameDefinitionProxy_Epoch_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

  /// <summary>
  /// Creates a native record with its default field values and owns it. The fields are meant to be
  /// filled through the setters before use.
  /// </summary>
  public ReferenceFrameDefinitionProxy() : this(TDDMivimextionPINVOKE.new_ReferenceFrameDefinitionProxy(), true) {
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
