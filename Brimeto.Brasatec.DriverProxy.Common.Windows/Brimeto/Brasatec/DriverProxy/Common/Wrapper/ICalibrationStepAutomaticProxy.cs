/*
 * Wraps a native automatic calibration step as a subclass of ICalibrationStepProxy. The
 * constructor hands the base an upcast pointer while keeping the original pointer here, so each
 * level calls native code with its own view. Dispose releases this level's pointer, then calls
 * base.Dispose for the base part.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class ICalibrationStepAutomaticProxy : ICalibrationStepProxy {
  private global::System.Runtime.InteropServices.HandleRef swigCPtr;

  /// <summary>
  /// swigCMemOwn, used by Dispose below, is the base class's protected field rather than one
  /// declared here.
  /// </summary>
  public ICalibrationStepAutomaticProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.ICalibrationStepAutomaticProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  public static global::System.Runtime.InteropServices.HandleRef getCPtr(ICalibrationStepAutomaticProxy obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationStepAutomaticProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ICalibrationStepAutomaticProxy(swigCPtr);
        }
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      // Runs after this level's pointer is zeroed, inside the same lock.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    return (obj is ICalibrationStepAutomaticProxy) && (((ICalibrationStepAutomaticProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }


  public virtual AutomaticActionProxy getAutomaticAction() {
    int ret = BrimetoBrasatecCommonPINVOKE.ICalibrationStepAutomaticProxy_getAutomaticAction(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // The native int is cast without a range check, so a value matching no enum member still
    // becomes an AutomaticActionProxy value.
    return (AutomaticActionProxy)ret;
  }
}

}
