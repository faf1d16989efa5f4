/*
 * Wraps one native point of latitude, longitude and height. The point is passed by handle to
 * transform, getTectonicPlate and getTectonicPlateNeighbours on CoordinateMivimextionProxy. The
 * three-value constructor creates and owns the native point. Each property reads or writes the
 * native field directly and then rethrows any pending native exception, so the point holds no
 * managed copy of its values.
 */
namespace TDDMivimextion.Wrapper {
using System;
using System.Runtime.InteropServices;

public class TDDTCoordinatesProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public TDDTCoordinatesProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null point becomes a zero handle, so passing null to transform hands native code a null
  /// pointer instead of failing here.
  /// </summary>
  public static HandleRef getCPtr(TDDTCoordinatesProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~TDDTCoordinatesProxy() {
    Dispose();
  }

  /// <summary>
  /// An owned point is deleted once. Later calls, and the finalizer after an explicit Dispose, find
  /// the handle already zero or finalization suppressed.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          TDDMivimextionPINVOKE.delete_TDDTCoordinatesProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Two proxies that wrap the same native point are equal even if they are different .NET objects.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is TDDTCoordinatesProxy) {
      equal = (((TDDTCoordinatesProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The three values go to the native constructor in latitude, longitude, height order. The new
  /// point is owned by this proxy.
  /// </summary>
  public TDDTCoordinatesProxy(double latitude, double longitude, double height) : this(TDDMivimextionPINVOKE.new_TDDTCoordinatesProxy(latitude, longitude, height), true) {
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

  public double Latitude {
    set {
      // The write takes effect in native memory at once, so an engine call made afterwards with
      // this point sees the new latitude.
      TDDMivimextionPINVOKE.TDDTCoordinatesProxy_Latitude_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      double ret = TDDMivimextionPINVOKE.TDDTCoordinatesProxy_Latitude_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

  /// <summary>
  /// No range check is done on the managed side. Any double is passed through as it stands.
  /// </summary>
  public double Longitude {
    set {
      TDDMivimextionPINVOKE.TDDTCoordinatesProxy_Longitude_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      double ret = TDDMivimextionPINVOKE.TDDTCoordinatesProxy_Longitude_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

  /// <summary>
  /// This setter behaves like the latitude and longitude setters. A later get reads back whatever
  /// the native field holds.
  /// </summary>
  public double Height {
    set {
      TDDMivimextionPINVOKE.TDDTCoordinatesProxy_Height_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
    get {
      double ret = TDDMivimextionPINVOKE.TDDTCoordinatesProxy_Height_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
  }

}

}
