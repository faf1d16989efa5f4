/*
 * Wraps a native radio connection parameter, exposing its channel and network id along with a
 * minimum and maximum for each. All values are read from or written to the native object through
 * BrimetoBrasatecCommonPINVOKE. Each getter and setter makes one native call and then throws any
 * exception that call left pending. The limits come from the native side at call time, and the
 * setters here pass values through without comparing them to those limits. Creation, disposal,
 * equality and hashing follow the owned-pointer pattern of the other connection-parameter
 * wrappers.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{

	using System;
	using System.Runtime.InteropServices;

public class IConnectionParameterRadioSettingsProxy : IConnectionParameterProxy {
  /// <summary>
  /// Shadows the base pointer. This field is the one every radio call below passes to native code.
  /// </summary>
  private new HandleRef swigCPtr;

  public IConnectionParameterRadioSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IConnectionParameterRadioSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionParameterRadioSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionParameterRadioSettingsProxy() {
    // The finalizer reuses Dispose, so a wrapper that was never disposed explicitly still frees an
    // owned native object once it is collected.
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterRadioSettingsProxy(swigCPtr);
        }
        // The handle is zeroed whether or not this wrapper owned the object. A borrowed native
        // object stays alive but is no longer reachable from here.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IConnectionParameterRadioSettingsProxy) {
      IConnectionParameterRadioSettingsProxy p = (IConnectionParameterRadioSettingsProxy)obj;
      equal = (swigCPtr.Handle.ToInt64() == p.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public override ConnectionParameterTypeProxy getConnectionParameterType() {
    ConnectionParameterTypeProxy ret = (ConnectionParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.IConnectionParameterRadioSettingsProxy_getConnectionParameterType(swigCPtr);
    // Checking for a pending exception before returning keeps a failed native call from handing
    // back its result as if it were valid.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual int getChannel() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterRadioSettingsProxy_getChannel(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setChannel(int channel) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterRadioSettingsProxy_setChannel(swigCPtr, channel);
    // Any int is forwarded. A caller that must stay within range should read getChannelMinimum and
    // getChannelMaximum first.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual int getChannelMaximum() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterRadioSettingsProxy_getChannelMaximum(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual int getChannelMinimum() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterRadioSettingsProxy_getChannelMinimum(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual int getNetworkId() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterRadioSettingsProxy_getNetworkId(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setNetworkId(int networkId) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterRadioSettingsProxy_setNetworkId(swigCPtr, networkId);
    // As with setChannel, this method makes no range check against getNetworkIdMinimum or
    // getNetworkIdMaximum.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual int getNetworkIdMaximum() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterRadioSettingsProxy_getNetworkIdMaximum(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual int getNetworkIdMinimum() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterRadioSettingsProxy_getNetworkIdMinimum(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}
}
