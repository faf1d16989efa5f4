namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IConnectionParameterProxy : global::System.IDisposable {
  /// <summary>
  /// The pointer is held in a HandleRef so this wrapper stays reachable for the garbage collector
  /// while a native call using it is running.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when disposal must delete the native object. It is protected so derived Dispose methods
  /// can clear it before the base runs.
  /// </summary>
  protected bool swigCMemOwn;

  public IConnectionParameterProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// This is static so a null wrapper can be passed; null becomes a zero handle, which is how a
  /// missing object reaches native calls such as the settings accessors.
  /// </summary>
  public static HandleRef getCPtr(IConnectionParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Runs only if Dispose was never called, since Dispose suppresses finalization.
  /// </summary>
  ~IConnectionParameterProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // Locking on the wrapper keeps a finalizer run and an explicit call from both reaching the
    // delete. After the first pass the handle is zero, and later calls only suppress finalization.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterProxy(swigCPtr);
        }
        // The handle is zeroed even when the memory is not owned, so Equals and GetHashCode on a
        // disposed wrapper see a zero pointer.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    // Equality is identity of the native pointer, not of the managed wrapper; any object not of
    // this type compares unequal.
    if (obj is IConnectionParameterProxy)
      equal = ((IConnectionParameterProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
    return equal;
  }

  public override int GetHashCode() {
    // On a 64-bit process the pointer is truncated to its low 32 bits; for example, 0x1_0000_0040
    // hashes to 0x40. Equal pointers still give equal hashes.
    return (int)swigCPtr.Handle.ToInt64();
  }


  public virtual ConnectionParameterTypeProxy getConnectionParameterType() {
    // The native result is cast straight to ConnectionParameterTypeProxy. Derived classes override
    // this method to call their own native entry point.
    ConnectionParameterTypeProxy ret = (ConnectionParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getConnectionParameterType(swigCPtr);
    // ret is computed first, but if the native side recorded an exception it is thrown here and
    // the value is discarded.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IConnectionParameterSerialSettingsProxy getSerialSettings(IConnectionParameterProxy iObj) {
    // A null iObj reaches the native side as a zero handle through getCPtr.
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getSerialSettings(IConnectionParameterProxy.getCPtr(iObj));
    // A zero pointer yields null, so callers must check for it. Otherwise the wrapper is created
    // with ownership false, and disposing it never deletes the native object.
    IConnectionParameterSerialSettingsProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterSerialSettingsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Follows the same pattern as getSerialSettings: null for a zero pointer, otherwise a non-owning
  /// IConnectionParameterExternalSettingsProxy.
  /// </summary>
  public static IConnectionParameterExternalSettingsProxy getExternalSettings(IConnectionParameterProxy iObj) {
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getExternalSettings(IConnectionParameterProxy.getCPtr(iObj));
    IConnectionParameterExternalSettingsProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterExternalSettingsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IConnectionParameterBluetoothSettingsProxy getBluetoothSettings(IConnectionParameterProxy iObj) {
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getBluetoothSettings(IConnectionParameterProxy.getCPtr(iObj));
    IConnectionParameterBluetoothSettingsProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterBluetoothSettingsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IConnectionParameterWifiSettingsProxy getWifiSettings(IConnectionParameterProxy iObj) {
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getWifiSettings(IConnectionParameterProxy.getCPtr(iObj));
    IConnectionParameterWifiSettingsProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterWifiSettingsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IConnectionParameterTCPIPSettingsProxy getTCPIPSettings(IConnectionParameterProxy iObj) {
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getTCPIPSettings(IConnectionParameterProxy.getCPtr(iObj));
    IConnectionParameterTCPIPSettingsProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterTCPIPSettingsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IConnectionParameterRadioSettingsProxy getRadioSettings(IConnectionParameterProxy iObj) {
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getRadioSettings(IConnectionParameterProxy.getCPtr(iObj));
    IConnectionParameterRadioSettingsProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterRadioSettingsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IConnectionParameterUSBSettingsProxy getUSBSettings(IConnectionParameterProxy iObj) {
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getUSBSettings(IConnectionParameterProxy.getCPtr(iObj));
    IConnectionParameterUSBSettingsProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterUSBSettingsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IConnectionParameterSerialNumberProxy getSerialNumberSettings(IConnectionParameterProxy iObj) {
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getSerialNumberSettings(IConnectionParameterProxy.getCPtr(iObj));
    IConnectionParameterSerialNumberProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterSerialNumberProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IConnectionParameterPukProxy getPukSettings(IConnectionParameterProxy iObj) {
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getPukSettings(IConnectionParameterProxy.getCPtr(iObj));
    IConnectionParameterPukProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterPukProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IConnectionParameterPinProxy getPinSettings(IConnectionParameterProxy iObj) {
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getPinSettings(IConnectionParameterProxy.getCPtr(iObj));
    IConnectionParameterPinProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterPinProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Like the other accessors, this one never transfers ownership, so disposing the result never
  /// deletes the native object that iObj wraps.
  /// </summary>
  public static IConnectionParameterDiagnosticSettingsProxy getDiagnosticSettings(IConnectionParameterProxy iObj) {
    global::System.IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IConnectionParameterProxy_getDiagnosticSettings(IConnectionParameterProxy.getCPtr(iObj));
    IConnectionParameterDiagnosticSettingsProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IConnectionParameterDiagnosticSettingsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
