/*
 * Gives managed code access to a native NMEA-output interface: registering output listeners,
 * listing and checking supported device ports, and creating and applying per-port output settings.
 * Each method forwards swigCPtr to NativeBindings and rethrows any exception the native call left
 * pending. A typical flow is createNmeaOutputSettings for a port, then configureNmeaOutput with
 * the resulting settings proxy. getBrasatecNmeaOutput supplies non-owning instances from an
 * existing interface proxy.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IBrasatecNmeaOutputProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  /// <summary>
  /// Holds the uncast native address. Dispose sets it to zero, after which Equals and GetHashCode
  /// work with zero.
  /// </summary>
  private HandleRef swigCPtr;

  internal static HandleRef GetNativeHandle(IBrasatecNmeaOutputProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// The base gets the factory-cast pointer and ownership flag, while this class keeps cPtr for its
  /// own calls.
  /// </summary>
  internal IBrasatecNmeaOutputProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.brasatecNmeaOutputFactory_dynamic_cast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  ~IBrasatecNmeaOutputProxy() {
    Dispose();
  }

  public override void Dispose() {
    // The lock serialises Dispose calls, so the native delete runs at most once for this proxy.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Only owning proxies delete; instances from getBrasatecNmeaOutput are non-owning.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IBrasatecNmeaOutputProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecNmeaOutputProxy) {
      HandleRef compareCPtr = IBrasatecNmeaOutputProxy.GetNativeHandle((IBrasatecNmeaOutputProxy)obj);

      // Proxies are equal by native address alone, and disposed proxies all compare equal at zero.
      equal = (swigCPtr.Handle.ToInt64() == compareCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    // The address is truncated to 32 bits for the hash.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void addNmeaOutputListener(INmeaOutputListenerProxy listener) {
    NativeBindings.IBrasatecNmeaOutputProxy_addNmeaOutputListener(swigCPtr, INmeaOutputListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeNmeaOutputListener(INmeaOutputListenerProxy listener) {
    NativeBindings.IBrasatecNmeaOutputProxy_removeNmeaOutputListener(swigCPtr, INmeaOutputListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual NmeaDevicePortVector listSupportedNmeaDevicePort() {
    // The returned port vector is wrapped with ownership, so it is the caller's to dispose.
    NmeaDevicePortVector ret = new NmeaDevicePortVector(NativeBindings.IBrasatecNmeaOutputProxy_listSupportedNmeaDevicePort(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(NmeaDevicePortProxy nmeaDevicePort) {
    // The port enum crosses as int. The check is done natively, not in managed code.
    bool ret = NativeBindings.IBrasatecNmeaOutputProxy_isSupported(swigCPtr, (int)nmeaDevicePort);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void configureNmeaOutput(INmeaOutputSettingsProxy outputSettings) {
    // The settings are passed by native handle. The managed proxy is not read here, so the native
    // side sees the settings as they are at call time.
    NativeBindings.IBrasatecNmeaOutputProxy_configureNmeaOutput(swigCPtr, INmeaOutputSettingsProxy.GetCPtr(outputSettings));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual INmeaOutputSettingsProxy createNmeaOutputSettings(NmeaDevicePortProxy nmeasDevicePort) {
    IntPtr cPtr = NativeBindings.IBrasatecNmeaOutputProxy_createNmeaOutputSettings(swigCPtr, (int)nmeasDevicePort);
    // Unlike the get lookups, this result is owned: disposing the settings proxy deletes its
    // native object. A zero pointer gives null.
    INmeaOutputSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new INmeaOutputSettingsProxy(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Looks up the NMEA interface through iObj and returns null when there is none. Otherwise it
  /// returns a wrapper with cMemoryOwn false, so disposing it never deletes the native object.
  /// </summary>
  public static IBrasatecNmeaOutputProxy getBrasatecNmeaOutput(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.IBrasatecNmeaOutputProxy_getBrasatecNmeaOutput(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecNmeaOutputProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecNmeaOutputProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}
}
