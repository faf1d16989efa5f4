/*
 * Exposes the channel setting of a native Wi-Fi parameter to managed code, as a subclass of
 * IWifiParameterProxy. Each method passes the stored handle to a native entry point, then rethrows
 * any exception the native side left pending before it returns. Channels cross the boundary as int
 * casts of ChannelProxy. Instances returned by IWifiParameterProxy.getWifiParameterChannel are
 * non-owning.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IWifiParameterChannelProxy : IWifiParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base wrapper gets the pointer converted to its own native type, while this class keeps the
  /// unconverted one; the two addresses can differ, so each level stores its own handle.
  /// </summary>
  public IWifiParameterChannelProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IWifiParameterChannelProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public new static HandleRef getCPtr(IWifiParameterChannelProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IWifiParameterChannelProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // Runs both from explicit calls and from the finalizer; zeroing the handle makes any later
      // call skip deletion. swigCMemOwn is the base's field, so clearing it here stops
      // base.Dispose from deleting the same native object a second time.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IWifiParameterChannelProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (ReferenceEquals(this, obj))
      equal = true;
    else if (obj is IWifiParameterChannelProxy) {
      IntPtr otherPtr=(obj as IWifiParameterChannelProxy).swigCPtr.Handle;
      equal = (otherPtr.ToInt64()==swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public override WifiParameterTypeProxy getParameterType() {
    WifiParameterTypeProxy ret = (WifiParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.IWifiParameterChannelProxy_getParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual ChannelVector ListSupportedChannel() {
    // The vector wrapper is created owning (true), so the caller should dispose it to free the
    // native list.
    ChannelVector ret = new ChannelVector(BrimetoBrasatecCommonPINVOKE.IWifiParameterChannelProxy_ListSupportedChannel(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool IsSupported(ChannelProxy channel) {
    bool ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterChannelProxy_IsSupported(swigCPtr, (int)channel);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual ChannelProxy getChannel() {
    ChannelProxy ret = (ChannelProxy)BrimetoBrasatecCommonPINVOKE.IWifiParameterChannelProxy_getChannel(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setChannel(ChannelProxy channel) {
    BrimetoBrasatecCommonPINVOKE.IWifiParameterChannelProxy_setChannel(swigCPtr, (int)channel);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
