/*
 * Wraps one native parameter object that holds a source reference system, a global source
 * reference system, a target reference system and a tectonic plate. The public constructor
 * allocates a native object that this proxy owns. The internal constructor wraps an existing
 * pointer, owned or not, and getCPtr hands the handle to native calls made by other proxies.
 * Nothing is cached here, so each property read or write goes straight to native storage.
 */
namespace TDDMivimextion.Wrapper {
using global::System;
using global::System.Runtime.InteropServices;

/// <summary>
/// Wraps a native mivimextion-parameters object. Every member forwards to the native side, then
/// rethrows any exception that the native call left pending.
/// </summary>
public class MivimextionParametersProxy : IDisposable {
  /// <summary>
  /// The HandleRef lists this proxy as its wrapper, so the proxy cannot be collected while a native
  /// call using the handle is still running; Dispose resets it to a zero handle.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True only when this proxy must delete the native object; it is cleared before the delete call
  /// so that a later Dispose or the finalizer cannot delete the object twice.
  /// </summary>
  private bool swigCMemOwnBase;

  internal MivimextionParametersProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwnBase = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(MivimextionParametersProxy obj) {
    // A null proxy becomes a zero handle instead of throwing, which is how a setter such as Source
    // passes null to native code.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~MivimextionParametersProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwnBase) {
          swigCMemOwnBase = false;
          TDDMivimextionPINVOKE.delete_MivimextionParametersProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    // Equality is by native address, so two proxies over the same native object are equal even if
    // only one of them owns it.
    if (obj is MivimextionParametersProxy)
      equal = (((MivimextionParametersProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    return equal;
  }
  
  public override int GetHashCode() {
    // Keeps only the low 32 bits of the address, so 0x1_0000_0010 and 0x10 give the same hash;
    // equal proxies still share a hash.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Passes ownership true, so Dispose or the finalizer deletes this native object.
  /// </summary>
  public MivimextionParametersProxy() : this(TDDMivimextionPINVOKE.new_MivimextionParametersProxy(), true) {
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

  public ReferenceSystemProxy Source { 
    get {
      IntPtr cPtr = TDDMivimextionPINVOKE.MivimextionParametersProxy_Source_get(swigCPtr);
      // The returned proxy has ownership false, so disposing it frees nothing; a zero native
      // pointer is returned as null.
      ReferenceSystemProxy ret = (cPtr == IntPtr.Zero) ? null : new ReferenceSystemProxy(cPtr, false);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionParametersProxy_Source_set(swigCPtr, ReferenceSystemProxy.getCPtr(value));
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public ReferenceSystemProxy SourceGlobal { 
    get {
      IntPtr cPtr = TDDMivimextionPINVOKE.MivimextionParametersProxy_SourceGlobal_get(swigCPtr);
      ReferenceSystemProxy ret = (cPtr == IntPtr.Zero) ? null : new ReferenceSystemProxy(cPtr, false);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionParametersProxy_SourceGlobal_set(swigCPtr, ReferenceSystemProxy.getCPtr(value));
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public ReferenceSystemProxy Target { 
    get {
      IntPtr cPtr = TDDMivimextionPINVOKE.MivimextionParametersProxy_Target_get(swigCPtr);
      ReferenceSystemProxy ret = (cPtr == IntPtr.Zero) ? null : new ReferenceSystemProxy(cPtr, false);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionParametersProxy_Target_set(swigCPtr, ReferenceSystemProxy.getCPtr(value));
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public TDDTTectonicPlateProxy TectonicPlate { 
    get {
      // The native int is cast with no range check, so a code outside 0 to 56 comes back as an
      // unnamed enum value.
      TDDTTectonicPlateProxy ret = (TDDTTectonicPlateProxy)TDDMivimextionPINVOKE.MivimextionParametersProxy_TectonicPlate_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionParametersProxy_TectonicPlate_set(swigCPtr, (int)value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

}

}
