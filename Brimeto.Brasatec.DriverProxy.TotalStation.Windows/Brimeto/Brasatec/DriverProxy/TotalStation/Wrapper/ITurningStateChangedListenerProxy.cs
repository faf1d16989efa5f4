namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class ITurningStateChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  private GCHandle swigGCHandle;
  private static SwigDelegateITurningStateChangedListenerProxy_0 swigDelegate0 = new SwigDelegateITurningStateChangedListenerProxy_0(SwigDirectoronTurningStateChanged);
  private static Type[] swigMethodTypes0 = new Type[] { typeof(TurningStateChangedEventProxy) };
  private static Dictionary<IntPtr, GCHandle> swigTargets = new Dictionary<IntPtr, GCHandle>();

  public ITurningStateChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ITurningStateChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITurningStateChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ITurningStateChangedListenerProxy(swigCPtr);
          lock (swigTargets) {
            swigTargets.Remove(swigCPtr.Handle);
          }
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual void onTurningStateChanged(TurningStateChangedEventProxy arg0) {
  }

  public ITurningStateChangedListenerProxy() : this(NativeBindings.CSharp_new_ITurningStateChangedListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    System.Reflection.MethodInfo methodInfo = GetType().GetMethod("onTurningStateChanged", System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, swigMethodTypes0, null);
    if (methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(ITurningStateChangedListenerProxy))) {
      lock (swigTargets) {
        swigTargets.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    NativeBindings.CSharp_ITurningStateChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  public delegate void SwigDelegateITurningStateChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);

  /// <summary>
  /// Called by the native side for a wrapper whose class handles the event; the event object is
  /// lent for the duration of the call.
  /// </summary>
  private static void SwigDirectoronTurningStateChanged(IntPtr intPtr, IntPtr arg0) {
    GCHandle gch;
    lock (swigTargets) {
      if (!swigTargets.TryGetValue(intPtr, out gch)) return;
    }
    ITurningStateChangedListenerProxy target = gch.Target as ITurningStateChangedListenerProxy;
    if (target != null) target.onTurningStateChanged((arg0 == IntPtr.Zero) ? null : new TurningStateChangedEventProxy(arg0, false));
  }
}

}
