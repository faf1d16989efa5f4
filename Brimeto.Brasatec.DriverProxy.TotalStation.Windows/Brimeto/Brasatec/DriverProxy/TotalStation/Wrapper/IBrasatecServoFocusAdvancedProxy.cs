namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecServoFocusAdvancedProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecServoFocusAdvancedProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecServoFocusAdvancedProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecServoFocusAdvancedProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecServoFocusAdvancedProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecServoFocusAdvancedProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual IServoFocusAdvancedParameterProxy createParameter(ServoFocusParameterTypeProxy p0) {
    IServoFocusAdvancedParameterProxy ret = NativeBindings.CSharp_IBrasatecServoFocusAdvancedProxy_createParameter(swigCPtr, (int)p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IServoFocusAdvancedParameterProxy getParameter(ServoFocusParameterTypeProxy p0) {
    IServoFocusAdvancedParameterProxy ret = NativeBindings.CSharp_IBrasatecServoFocusAdvancedProxy_getParameter(swigCPtr, (int)p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual ServoFocusParameterTypeVector listSupportedParameterTypes() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecServoFocusAdvancedProxy_listSupportedParameterTypes(swigCPtr);
    ServoFocusParameterTypeVector ret = (cPtr == IntPtr.Zero) ? null : new ServoFocusParameterTypeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setParameter(IServoFocusAdvancedParameterProxy p0) {
    NativeBindings.CSharp_IBrasatecServoFocusAdvancedProxy_setParameter(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addServoFocusChangedListener(IServoFocusChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecServoFocusAdvancedProxy_addServoFocusChangedListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeServoFocusChangedListener(IServoFocusChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecServoFocusAdvancedProxy_removeServoFocusChangedListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecServoFocusAdvancedProxy getBrasatecServoFocusAdvanced(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecServoFocusAdvancedProxy_getBrasatecServoFocusAdvanced(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecServoFocusAdvancedProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecServoFocusAdvancedProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
