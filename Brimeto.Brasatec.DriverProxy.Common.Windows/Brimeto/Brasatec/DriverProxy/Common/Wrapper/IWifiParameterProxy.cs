/*
 * Base wrapper for native Wi-Fi parameter objects, and the place where typed views are obtained.
 * It holds the swigCMemOwn flag that subclasses share and clear in their own Dispose, so a native
 * object is deleted at most once. The static getWifiParameter methods pass a parameter's handle to
 * native converters. They wrap a non-zero result in a non-owning subclass wrapper and return null
 * for a zero one. getCPtr turns a null argument into a zero handle before the native call.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IWifiParameterProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object on Dispose; it is protected so that
  /// derived Dispose methods can clear it before chaining here.
  /// </summary>
  protected bool swigCMemOwn;

  public IWifiParameterProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    // HandleRef keeps the wrapper alive during each native call that uses this handle, so the
    // garbage collector cannot finalize it and delete the native object while such a call is
    // running.
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IWifiParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IWifiParameterProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IWifiParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (ReferenceEquals(this, obj))
      equal = true;
    else if (obj is IWifiParameterProxy) {
      IntPtr otherPtr=(obj as IWifiParameterProxy).swigCPtr.Handle;
      equal = (otherPtr.ToInt64()==swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Virtual so that each subclass forwards to its own native entry point with its own stored
  /// pointer.
  /// </summary>
  public virtual WifiParameterTypeProxy getParameterType() {
    WifiParameterTypeProxy ret = (WifiParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.IWifiParameterProxy_getParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IWifiParameterSSIDProxy getWifiParameterSSID(IWifiParameterProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IWifiParameterProxy_getWifiParameterSSID(IWifiParameterProxy.getCPtr(iObj));
    // Created with cMemoryOwn false, so disposing the returned view never deletes the native
    // object.
    IWifiParameterSSIDProxy ret = (cPtr == IntPtr.Zero) ? null : new IWifiParameterSSIDProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IWifiParameterRestrictionsProxy getWifiParameterRestrictions(IWifiParameterProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IWifiParameterProxy_getWifiParameterRestrictions(IWifiParameterProxy.getCPtr(iObj));
    IWifiParameterRestrictionsProxy ret = (cPtr == IntPtr.Zero) ? null : new IWifiParameterRestrictionsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IWifiParameterEncryptionProxy getWifiParameterEncryption(IWifiParameterProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IWifiParameterProxy_getWifiParameterEncryption(IWifiParameterProxy.getCPtr(iObj));
    IWifiParameterEncryptionProxy ret = (cPtr == IntPtr.Zero) ? null : new IWifiParameterEncryptionProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IWifiParameterChannelProxy getWifiParameterChannel(IWifiParameterProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IWifiParameterProxy_getWifiParameterChannel(IWifiParameterProxy.getCPtr(iObj));
    IWifiParameterChannelProxy ret = (cPtr == IntPtr.Zero) ? null : new IWifiParameterChannelProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
