/*
 * Wraps one native datum record: a name, system id, EPSG id, ISO id and epoch. Its public
 * constructor creates and owns a new native record. Its internal constructor lets other wrapper
 * code, such as KinematicDatumPtrVector.getitem, wrap an existing record without owning it. Each
 * getter reads its value from the native record on every call.
 */
namespace TDDMivimextion.Wrapper {
using System;
using System.Runtime.InteropServices;

public class KinematicDatumProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// This flag is private, unlike the protected flag in the sibling proxies. It decides whether
  /// Dispose calls the native delete.
  /// </summary>
  private bool swigCMemOwnBase;

  /// <summary>
  /// This is internal, so only code in this assembly can wrap a raw pointer. The vector passes
  /// false here, so disposing such a proxy never deletes the native record.
  /// </summary>
  internal KinematicDatumProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwnBase = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(KinematicDatumProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~KinematicDatumProxy() {
    Dispose();
  }

  /// <summary>
  /// A second call finds a zero handle and skips the native delete.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwnBase) {
          swigCMemOwnBase = false;
          TDDMivimextionPINVOKE.delete_KinematicDatumProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Two proxies are equal when they wrap the same native address. A datum obtained twice from the
  /// vector at the same index compares equal if the native side returns the same pointer both
  /// times.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is KinematicDatumProxy) {
      equal = (((KinematicDatumProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The five values are passed to the native constructor. The result is owned, so disposing this
  /// proxy deletes the native record.
  /// </summary>
  public KinematicDatumProxy(string name, int systemId, int epsgId, int isoId, double epoch) : this(TDDMivimextionPINVOKE.new_KinematicDatumProxy(name, systemId, epsgId, isoId, epoch), true) {
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// No value is cached. Each getter crosses to native code and checks for a pending exception.
  /// </summary>
  public string getName() {
    string ret = TDDMivimextionPINVOKE.KinematicDatumProxy_getName(swigCPtr);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public int getSystemId() {
    int ret = TDDMivimextionPINVOKE.KinematicDatumProxy_getSystemId(swigCPtr);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public int getEPSGId() {
    int ret = TDDMivimextionPINVOKE.KinematicDatumProxy_getEPSGId(swigCPtr);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public int getISOId() {
    int ret = TDDMivimextionPINVOKE.KinematicDatumProxy_getISOId(swigCPtr);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public double getEpoch() {
    double ret = TDDMivimextionPINVOKE.KinematicDatumProxy_getEpoch(swigCPtr);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }
}

}
