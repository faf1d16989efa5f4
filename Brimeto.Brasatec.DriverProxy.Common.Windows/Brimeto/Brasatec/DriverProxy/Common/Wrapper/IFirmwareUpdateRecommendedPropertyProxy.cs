/*
 * Wraps a native firmware-update-recommended property object behind the IBoolSensorProperty base.
 * The base receives the upcast pointer while this class keeps the original one. Equality and
 * hashing go by that native address, and Dispose releases this level's pointer before handing on
 * to the base.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
  public class IFirmwareUpdateRecommendedPropertyProxy : IBoolSensorProperty {
    private HandleRef swigCPtr;

    /// <summary>
    /// The base is built from the pointer converted by the upcast call, so each level of the
    /// hierarchy holds the address that matches its own native type.
    /// </summary>
    public IFirmwareUpdateRecommendedPropertyProxy (IntPtr cPtr, bool cMemoryOwn) : base (BrimetoBrasatecCommonPINVOKE.IFirmwareUpdateRecommendedPropertyProxy_SWIGUpcast(cPtr), cMemoryOwn) {    
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    public static HandleRef getCPtr(IFirmwareUpdateRecommendedPropertyProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }
    
    ~IFirmwareUpdateRecommendedPropertyProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_IFirmwareUpdateRecommendedPropertyProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      return (obj is IFirmwareUpdateRecommendedPropertyProxy) ? swigCPtr.Handle.ToInt64() == ((IFirmwareUpdateRecommendedPropertyProxy)obj).swigCPtr.Handle.ToInt64() : false;
    }
    
    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }

  }
}
