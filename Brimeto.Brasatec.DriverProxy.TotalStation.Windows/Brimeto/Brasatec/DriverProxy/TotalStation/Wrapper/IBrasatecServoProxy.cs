namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecServoProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  public IBrasatecServoProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IBrasatecServoProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecServoProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecServoProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecServoProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecServoProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public static IBrasatecServoProxy getBrasatecServo(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecServoProxy_getBrasatecServo(IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecServoProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecServoProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TurnToStateProxy getTurnToState() {
    TurnToStateProxy ret = (TurnToStateProxy)NativeBindings.CSharp_IBrasatecServoProxy_getTurnToState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TurnToParameterTypeVector listSupportedTurnToParameterTypes() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecServoProxy_listSupportedTurnToParameterTypes(swigCPtr);
    TurnToParameterTypeVector ret = (cPtr == IntPtr.Zero) ? null : new TurnToParameterTypeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TurnToFeatureTypeVector listSupportedTurnToFeatureTypes(TurnToParameterTypeProxy parameterType) {
    TurnToFeatureTypeVector ret = NativeBindings.CSharp_IBrasatecServoProxy_listSupportedTurnToFeatureTypes(swigCPtr, (int)parameterType);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual ITurnToParameterProxy createTurnToParameter(TurnToParameterTypeProxy parameterType) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecServoProxy_createTurnToParameter(swigCPtr, (int)parameterType);
    ITurnToParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new ITurnToParameterProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual ITurnToFeatureProxy createTurnToFeature(TurnToFeatureTypeProxy featureType) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecServoProxy_createTurnToFeature(swigCPtr, (int)featureType);
    ITurnToFeatureProxy ret = (cPtr == IntPtr.Zero) ? null : new ITurnToFeatureProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void turnTo(ITurnToParameterProxy parameter, TurnToFeatureVector features) {
    NativeBindings.CSharp_IBrasatecServoProxy_turnTo(swigCPtr, ITurnToParameterProxy.getCPtr(parameter), features);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void cancelTurnTo() {
    NativeBindings.CSharp_IBrasatecServoProxy_cancelTurnTo(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addTurnToStateChangedListener(ITurnToStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecServoProxy_addTurnToStateChangedListener(swigCPtr, ITurnToStateChangedListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeTurnToStateChangedListener(ITurnToStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecServoProxy_removeTurnToStateChangedListener(swigCPtr, ITurnToStateChangedListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
