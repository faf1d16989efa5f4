namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Reflection;

public class IRawMessageListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  private GCHandle swigGCHandle;
  private static SwigDelegateIRawMessageListenerProxy_0 swigDelegate0 = new SwigDelegateIRawMessageListenerProxy_0(IRawMessageListenerProxy.SwigDirectorOnRawMessageUpdate);
  private static Type[] swigMethodTypes0 = {
    typeof(int), typeof(byte[])
  };
  private static Dictionary<IntPtr, GCHandle> swigTargets = new Dictionary<IntPtr, GCHandle>();

  public IRawMessageListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IRawMessageListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRawMessageListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IRawMessageListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool returnValue = false;
    if (!((obj as IRawMessageListenerProxy) == null))
      returnValue = (((IRawMessageListenerProxy)obj).swigCPtr.Handle.ToInt64()).Equals(swigCPtr.Handle.ToInt64());
    return returnValue;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onRawMessageUpdate(int type, byte[] data) {
  }

  public IRawMessageListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_IRawMessageListenerProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect(){
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    if (SwigDerivedClassHasMethod("onRawMessageUpdate", IRawMessageListenerProxy.swigMethodTypes0)) {
        lock (swigTargets) {
            swigTargets.Add(swigCPtr.Handle, swigGCHandle);
        }
    }
    BrimetoBrasatecCommonPINVOKE.IRawMessageListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock (swigTargets) {
        swigTargets.Remove(swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes){
    MethodInfo[] methodTypeMethods = GetType().GetMethods(BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public);
    MethodInfo methodTypeMethod = null;
    foreach (MethodInfo method in methodTypeMethods) {
        if (method.Name != methodName) continue;

        ParameterInfo[] methodParameters = method.GetParameters();
        if (methodParameters == null || methodParameters.Length != methodTypes.Length) continue;

        bool isVirtualMethodFound = true;
        for (int i = 0; i < methodParameters.Length; i++) {
            if (methodParameters[i].ParameterType == methodTypes[i]) continue;
            
            isVirtualMethodFound = false;
            break;
        }

        if (isVirtualMethodFound) {
            methodTypeMethod = method;
            break;
        }
    }
    return methodTypeMethod != null && typeof(IRawMessageListenerProxy).IsAssignableFrom(methodTypeMethod.DeclaringType);
  }

  public delegate void SwigDelegateIRawMessageListenerProxy_0(IntPtr intPtr, int type, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle data);

  private static void SwigDirectorOnRawMessageUpdate(IntPtr intPtr, int type, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle data) {
    GCHandle gch;
    lock (swigTargets) {
        if (!swigTargets.TryGetValue(intPtr, out gch)) return;
    }
    IRawMessageListenerProxy target = (IRawMessageListenerProxy)gch.Target;
    if (target == null) return;
    byte[] bytes = new byte[(int)data._size];
    Marshal.Copy(data._array, bytes, 0, (int)data._size);
    target.onRawMessageUpdate(type, bytes);
  }
}
}

