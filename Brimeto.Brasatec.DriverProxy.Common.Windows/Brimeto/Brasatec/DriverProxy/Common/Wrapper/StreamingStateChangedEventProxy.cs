/*
 * Wraps a native event object that carries a StreamingStateProxy value, either created from a
 * state or adopted from an existing pointer. The state is read back through a native getter. The
 * native object is deleted on Dispose or finalization only when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class StreamingStateChangedEventProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public StreamingStateChangedEventProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(StreamingStateChangedEventProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~StreamingStateChangedEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_StreamingStateChangedEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality is pointer identity: two wrappers over the same native object are equal even if
  /// created separately, and a disposed wrapper compares by its zeroed handle.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is StreamingStateChangedEventProxy)
      equal = (((StreamingStateChangedEventProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // Truncating the handle to int keeps equal wrappers with equal hash codes.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The enum crosses to native code as its int value.
  /// </summary>
  public StreamingStateChangedEventProxy(StreamingStateProxy streamingState) : this(BrimetoBrasatecCommonPINVOKE.new_StreamingStateChangedEventProxy((int)streamingState), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public StreamingStateProxy getStreamingState() {
    StreamingStateProxy ret = (StreamingStateProxy)BrimetoBrasatecCommonPINVOKE.StreamingStateChangedEventProxy_getStreamingState(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
