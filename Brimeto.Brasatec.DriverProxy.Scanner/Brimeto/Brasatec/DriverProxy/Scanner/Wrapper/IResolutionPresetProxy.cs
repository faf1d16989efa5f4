namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class IResolutionPresetProxy : IScanResolutionProxy {
  private HandleRef swigCPtr;

  public IResolutionPresetProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::Metadata.NativeScanner.IResolutionPresetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IResolutionPresetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IResolutionPresetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::Metadata.NativeScanner.delete_IResolutionPresetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual PresetTypeProxy getPresetType() {
    PresetTypeProxy ret = (PresetTypeProxy)global::Metadata.NativeScanner.IResolutionPresetProxy_getPresetType(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual void setPresetType(PresetTypeProxy presetType) {
    global::Metadata.NativeScanner.IResolutionPresetProxy_setPresetType(swigCPtr, (int)presetType);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual PresetTypeVector listSupportedPresetTypes() {
    IntPtr cPtr = global::Metadata.NativeScanner.IResolutionPresetProxy_listSupportedPresetTypes(swigCPtr);
    PresetTypeVector ret = (cPtr == IntPtr.Zero) ? null : new PresetTypeVector(cPtr, false);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

}

}
