/*
 * Wraps a native object that holds a code string and an antenna id. Each call goes through
 * NativeBindings, and any exception the native side left pending is rethrown after the call
 * returns. Instances created with the public constructors own their native object and delete it on
 * Dispose or finalization.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class AdvancedBaseDataProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// When this is true, Dispose deletes the native object. Wrappers built on a pointer owned
  /// elsewhere only drop the handle.
  /// </summary>
  protected bool swigCMemOwn;

  internal AdvancedBaseDataProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(AdvancedBaseDataProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~AdvancedBaseDataProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The flag is cleared before the delete call, and the handle is then zeroed, so a second
          // Dispose or the finalizer does not delete the object again.
          swigCMemOwn = false;
          NativeBindings.delete_AdvancedBaseData(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
      bool result = false;
      var antennaData = obj as AdvancedBaseDataProxy;
      if (antennaData != null) {
          // Equality compares native addresses. Two wrappers of one native object are equal, while
          // a copy made with the copy constructor is not equal to its source.
          result = swigCPtr.Handle.ToInt64() == ((AdvancedBaseDataProxy)obj).swigCPtr.Handle.ToInt64();
      }
      return result;
  }

  public override int GetHashCode() {
      // Equal handles produce equal hashes. In the default unchecked context, the cast keeps only
      // the low 32 bits of the address.
      return (int)swigCPtr.Handle.ToInt64();
  }

  public AdvancedBaseDataProxy(string code, int antennaId) : this(NativeBindings.new_AdvancedBaseData__SWIG_0(code, antennaId), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public AdvancedBaseDataProxy(AdvancedBaseDataProxy assignMe) : this(NativeBindings.new_AdvancedBaseData__SWIG_1(AdvancedBaseDataProxy.GetHandle(assignMe)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public string getCode() {
    string ret = NativeBindings.AdvancedBaseData_getCode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int getAntennaId() {
    int ret = NativeBindings.AdvancedBaseData_getAntennaId(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
