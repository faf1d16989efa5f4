/*
 * Wraps a native reference-station record made of coordinates, a name, an integer ID, an antenna
 * height and optional advanced base data. Two constructors differ only in whether advanced base
 * data is supplied, and a third builds the native object from an existing wrapper; all three own
 * the result. Getters read each field through NativeBindings and wrap object-valued results in new
 * owning proxies. Any pending native exception is rethrown after every call.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ReferenceStationProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// When true, Dispose deletes the native object. The internal constructor can set it false, and
  /// then Dispose only drops the pointer from this wrapper without freeing it.
  /// </summary>
  protected bool swigCMemOwn;

  internal ReferenceStationProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ReferenceStationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ReferenceStationProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ReferenceStationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    // Equality is identity of the native address. Two wrappers around the same pointer are equal,
    // and so are two disposed wrappers, because both their handles are zero.
    bool equal = false;
    if (obj is ReferenceStationProxy)
      equal = (((ReferenceStationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public ReferenceStationProxy(CoordinatesProxy coordinates, string name, int id, double antennaHeight, AdvancedBaseDataProxy advancedBaseData) : this(NativeBindings.new_ReferenceStationProxy__SWIG_0(CoordinatesProxy.GetHandleRef(coordinates), name, id, antennaHeight, AdvancedBaseDataProxy.GetHandle(advancedBaseData)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Unlike the overload above, this one passes no advanced base data handle to the native
  /// constructor.
  /// </summary>
  public ReferenceStationProxy(CoordinatesProxy coordinates, string name, int id, double antennaHeight) : this(NativeBindings.new_ReferenceStationProxy__SWIG_1(CoordinatesProxy.GetHandleRef(coordinates), name, id, antennaHeight), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ReferenceStationProxy(ReferenceStationProxy assignMe) : this(NativeBindings.new_ReferenceStationProxy__SWIG_2(ReferenceStationProxy.GetCPtr(assignMe)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public CoordinatesProxy getCoordinates() {
    // Ownership is taken, so each call returns a separate CoordinatesProxy that deletes its own
    // native pointer on Dispose, and each one needs disposing.
    CoordinatesProxy ret = new CoordinatesProxy(NativeBindings.ReferenceStationProxy_getCoordinates(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public string getName() {
    string ret = NativeBindings.ReferenceStationProxy_getName(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int getID() {
    int ret = NativeBindings.ReferenceStationProxy_getID(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public double getAntennaHeight() {
    double ret = NativeBindings.ReferenceStationProxy_getAntennaHeight(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public AdvancedBaseDataProxy getAdvancedBaseData() {
    // This getter does not call hasAdvancedBaseData itself; it wraps whatever pointer the native
    // getter returns.
    AdvancedBaseDataProxy ret = new AdvancedBaseDataProxy(NativeBindings.ReferenceStationProxy_getAdvancedBaseData(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public bool hasAdvancedBaseData() {
    bool ret = NativeBindings.ReferenceStationProxy_hasAdvancedBaseData(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
