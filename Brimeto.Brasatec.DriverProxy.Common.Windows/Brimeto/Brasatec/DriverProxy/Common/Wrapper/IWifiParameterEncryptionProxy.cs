/*
 * Wraps the encryption setting of a native Wi-Fi parameter: encryption type, key string and a
 * factory-key flag. Like the other parameter wrappers, it keeps its own native pointer beside the
 * base's converted one. Every getter and setter goes through BrimetoBrasatecCommonPINVOKE, and any
 * exception the native side left pending is rethrown after the call. Dispose tears down this level
 * first, then the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IWifiParameterEncryptionProxy : IWifiParameterProxy {
  private HandleRef swigCPtr;

  public IWifiParameterEncryptionProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IWifiParameterEncryptionProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public new static HandleRef getCPtr(IWifiParameterEncryptionProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// The finalizer reuses Dispose. The GC.SuppressFinalize call inside it does nothing harmful
  /// there, and after an explicit Dispose it keeps the finalizer from running later.
  /// </summary>
  ~IWifiParameterEncryptionProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IWifiParameterEncryptionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Two wrappers are equal when they hold the same native pointer, so separate wrappers for one
  /// native object compare equal; an argument that is null or not an IWifiParameterEncryptionProxy
  /// yields false.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (ReferenceEquals(this, obj))
      equal = true;
    else if (obj is IWifiParameterEncryptionProxy) {
      IntPtr otherPtr=(obj as IWifiParameterEncryptionProxy).swigCPtr.Handle;
      equal = (otherPtr.ToInt64()==swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    // On 64-bit platforms only the low 32 bits of the pointer survive the cast, but equal pointers
    // still give equal hashes; a disposed wrapper hashes to 0.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public override WifiParameterTypeProxy getParameterType() {
    WifiParameterTypeProxy ret = (WifiParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.IWifiParameterEncryptionProxy_getParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual EncryptionTypeVector ListSupportedEncryptionType() {
    // Passing true makes the returned EncryptionTypeVector own its native list, so disposing it
    // frees that list.
    EncryptionTypeVector ret = new EncryptionTypeVector(BrimetoBrasatecCommonPINVOKE.IWifiParameterEncryptionProxy_ListSupportedEncryptionType(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool IsSupported(EncryptionTypeProxy encryptionType) {
    // The enum is passed as its int value, so the native side receives the numeric member value.
    bool ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterEncryptionProxy_IsSupported(swigCPtr, (int)encryptionType);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual EncryptionTypeProxy getEncryptionType() {
    EncryptionTypeProxy ret = (EncryptionTypeProxy)BrimetoBrasatecCommonPINVOKE.IWifiParameterEncryptionProxy_getEncryptionType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setEncryptionType(EncryptionTypeProxy encryptionType) {
    BrimetoBrasatecCommonPINVOKE.IWifiParameterEncryptionProxy_setEncryptionType(swigCPtr, (int)encryptionType);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual string getKey() {
    string ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterEncryptionProxy_getKey(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setKey(string key) {
    BrimetoBrasatecCommonPINVOKE.IWifiParameterEncryptionProxy_setKey(swigCPtr, key);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual bool getIsFactoryKey() {
    bool ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterEncryptionProxy_getIsFactoryKey(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
