/*
 * Wraps a native driver object in a managed handle and forwards each call to the native library
 * through the P/Invoke class. Every forwarding method passes the stored pointer, then rethrows any
 * exception the native side left pending before returning. Objects handed back, such as driver
 * information, the licence and sensors, are wrapped without ownership, so disposing them leaves
 * the native objects alive. This wrapper deletes its own native object only when it was
 * constructed as owner.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IDriverProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object on disposal; it is cleared before the
  /// delete so a second Dispose cannot delete again.
  /// </summary>
  protected bool swigCMemOwn;

  public IDriverProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IDriverProxy obj) {
    // A null wrapper maps to a zero pointer, so native methods receive a null argument instead of
    // C# raising an exception.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IDriverProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // Reached both from explicit calls and from the finalizer; the lock and the zero check make
    // every call after the first do nothing. The pointer is zeroed even when this wrapper does not
    // own the native object.
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IDriverProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equals = false;
    if (obj is IDriverProxy) {
      IDriverProxy oTherBaseObject = (IDriverProxy)obj;
      // Equality is by native address, so two wrappers around the same native object are equal,
      // and so are any two disposed wrappers, since both hold zero.
      equals = (this.swigCPtr.Handle.ToInt64() == oTherBaseObject.swigCPtr.Handle.ToInt64());
    }
    return equals;
  }

  public override int GetHashCode() {
    // Keeps only the low 32 bits of the address, so 0x100000010 hashes to 16; equal addresses
    // still give equal hashes, matching Equals.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual IDriverInformationProxy getDriverInformation() {
    // Not owned: disposing the returned wrapper leaves the native information object in place.
    IDriverInformationProxy ret = new IDriverInformationProxy(BrimetoBrasatecCommonPINVOKE.IDriverProxy_getDriverInformation(swigCPtr), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual IApplicationLicenseProxy getApplicationLicense() {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IDriverProxy_getApplicationLicense(swigCPtr);
    // A zero pointer gives null; any other pointer is wrapped without ownership.
    IApplicationLicenseProxy ret = (cPtr == IntPtr.Zero) ? null : new IApplicationLicenseProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setApplicationLicense(IApplicationLicenseProxy arg0) {
    BrimetoBrasatecCommonPINVOKE.IDriverProxy_setApplicationLicense(swigCPtr, IApplicationLicenseProxy.getCPtr(arg0));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual ISensorProxy createSensor() {
    // There is no zero check here, so a zero native result gives a wrapper around zero instead of
    // null.
    ISensorProxy ret = new ISensorProxy(BrimetoBrasatecCommonPINVOKE.IDriverProxy_createSensor(swigCPtr), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void destroySensor(ISensorProxy sensor) {
    BrimetoBrasatecCommonPINVOKE.IDriverProxy_destroySensor(swigCPtr, ISensorProxy.getCPtr(sensor));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual string getLogFilePath() {
    string ret = BrimetoBrasatecCommonPINVOKE.IDriverProxy_getLogFilePath(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setLogFilePath(string path) {
    BrimetoBrasatecCommonPINVOKE.IDriverProxy_setLogFilePath(swigCPtr, path);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
