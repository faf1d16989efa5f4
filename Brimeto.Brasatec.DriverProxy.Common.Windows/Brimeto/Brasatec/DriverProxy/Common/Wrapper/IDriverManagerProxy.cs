/*
 * Wraps a native driver manager that loads and frees drivers, frees sensors, logs in and reads or
 * sets the driver log file path. Each method passes the stored native address plus the native
 * addresses of any wrapper arguments, then throws any exception the native side left pending.
 * Driver wrappers handed back are created without ownership, so their Dispose never deletes the
 * native driver. Instead, freeDriver and freeSensor pass those objects back to native code.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class IDriverManagerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IDriverManagerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IDriverManagerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IDriverManagerProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native manager only when this wrapper owns it; IDriverProxy wrappers it returned
  /// keep their own addresses.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IDriverManagerProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IDriverManagerProxy)
      equal = (((IDriverManagerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual IDriverProxy loadDriver(string libraryName, IApplicationLicenseProxy applicationLicense) {
    // The driver wrapper gets ownership false, so disposing it leaves the native driver alive; a
    // null license becomes a zero address.
    IDriverProxy ret = new IDriverProxy(BrimetoBrasatecCommonPINVOKE.IDriverManagerProxy_loadDriver(swigCPtr, libraryName, IApplicationLicenseProxy.getCPtr(applicationLicense)), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void freeDriver(IDriverProxy driver) {
    // Does not zero the caller's IDriverProxy wrapper, which still holds the same address
    // afterwards.
    BrimetoBrasatecCommonPINVOKE.IDriverManagerProxy_freeDriver(swigCPtr, IDriverProxy.getCPtr(driver));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void freeSensor(IDriverProxy driver, ISensorProxy sensor) {
    // Passes both the driver's and the sensor's native addresses; null wrappers become zero
    // addresses.
    BrimetoBrasatecCommonPINVOKE.IDriverManagerProxy_freeSensor(swigCPtr, IDriverProxy.getCPtr(driver), ISensorProxy.getCPtr(sensor));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void setDriverLogFilePath(string driverLogFilePath) {
    BrimetoBrasatecCommonPINVOKE.IDriverManagerProxy_setDriverLogFilePath(swigCPtr, driverLogFilePath);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual string getDriverLogFilePath() {
    // Returns whatever string native code reports; nothing on this side caches the value given to
    // setDriverLogFilePath.
    string ret = BrimetoBrasatecCommonPINVOKE.IDriverManagerProxy_getDriverLogFilePath(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual string getSerialNumber() {
    string ret = BrimetoBrasatecCommonPINVOKE.IDriverManagerProxy_getSerialNumber(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void login(string applicationId) {
    // The two login overloads map to separate native entry points: this one sends only the
    // application id, and the other also sends tid.
    BrimetoBrasatecCommonPINVOKE.IDriverManagerProxy_login__SWIG_0(swigCPtr, applicationId);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void login(string applicationId, string tid) {
    BrimetoBrasatecCommonPINVOKE.IDriverManagerProxy_login__SWIG_1(swigCPtr, applicationId, tid);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
