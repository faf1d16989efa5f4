namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecJoystickProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecJoystickProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecJoystickProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecJoystickProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecJoystickProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecJoystickProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual IJoystickTurnProxy createTurn(JoystickTurnTypeProxy p0) {
    IJoystickTurnProxy ret = NativeBindings.CSharp_IBrasatecJoystickProxy_createTurn(swigCPtr, (int)p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TurningStateProxy getTurningState() {
    TurningStateProxy ret = (TurningStateProxy)NativeBindings.CSharp_IBrasatecJoystickProxy_getTurningState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual JoystickTurnTypeVector listSupportedTurnTypes() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecJoystickProxy_listSupportedTurnTypes(swigCPtr);
    JoystickTurnTypeVector ret = (cPtr == IntPtr.Zero) ? null : new JoystickTurnTypeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void startJoystick(IJoystickTurnProxy p0) {
    NativeBindings.CSharp_IBrasatecJoystickProxy_startJoystick(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void stopJoystick() {
    NativeBindings.CSharp_IBrasatecJoystickProxy_stopJoystick(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addTurningStateChangedListener(ITurningStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecJoystickProxy_addTurningStateChangedListener(swigCPtr, ITurningStateChangedListenerProxy.getCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeTurningStateChangedListener(ITurningStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecJoystickProxy_removeTurningStateChangedListener(swigCPtr, ITurningStateChangedListenerProxy.getCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecJoystickProxy getBrasatecJoystick(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecJoystickProxy_getBrasatecJoystick(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecJoystickProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecJoystickProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
