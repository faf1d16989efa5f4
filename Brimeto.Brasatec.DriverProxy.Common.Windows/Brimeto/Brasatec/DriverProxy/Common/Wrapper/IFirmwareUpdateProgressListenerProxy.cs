/*
 * Lets managed code receive firmware update progress from native code by subclassing the listener
 * and overriding onFirmwareUpdateProgress. The parameterless constructor creates an owned native
 * listener and then connects it. Connecting stores a weak handle to this wrapper in a static map
 * keyed by the native pointer, but only when a subclass overrides the method, and registers one
 * shared static delegate with native code. When native code reports progress, the static callback
 * finds the wrapper in the map and calls its virtual method. Disposal deletes the native listener
 * and then drops the map entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;

 /**
  * @class IFirmwareUpdateProgressListenerProxy
  * @brief Provides a callback interface for reporting the status of firmware updates to the host application
  */ 
public class IFirmwareUpdateProgressListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// Wraps an existing native pointer without connecting callbacks; only the parameterless
  /// constructor registers with native code.
  /// </summary>
  public IFirmwareUpdateProgressListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IFirmwareUpdateProgressListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IFirmwareUpdateProgressListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IFirmwareUpdateProgressListenerProxy(swigCPtr);
          // This runs while swigCPtr still holds the address, because the map entry is keyed by
          // it; zeroing the pointer first would leave the entry behind.
          UnregisterDirector();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equals = false;
    if (obj is IFirmwareUpdateProgressListenerProxy) {
      IFirmwareUpdateProgressListenerProxy oTherBaseObject = (IFirmwareUpdateProgressListenerProxy)obj;
      equals = (this.swigCPtr.Handle.ToInt64() == oTherBaseObject.swigCPtr.Handle.ToInt64());
    }
    return equals;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The base version forwards to the native listener; a subclass override is what the native
  /// callback reaches through the map.
  /// </summary>
  public virtual void onFirmwareUpdateProgress(int progress) {
    BrimetoBrasatecCommonPINVOKE.IFirmwareUpdateProgressListenerProxy_onFirmwareUpdateProgress(swigCPtr, progress);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// The signature native code calls back with: the listener's native address and the progress
  /// value.
  /// </summary>
  public delegate void SwigDelegateIFirmwareUpdateProgressListenerProxy_0(IntPtr intPtr, int progress);

  public IFirmwareUpdateProgressListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_IFirmwareUpdateProgressListenerProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    // A weak handle keeps the map entry from holding the wrapper alive; once the wrapper is
    // collected, the callback finds a null target and skips it.
    GCHandle self = GCHandle.Alloc(this, GCHandleType.Weak);
    swigGCHandle = self;
    // Without an override nothing is registered, so native progress calls find no entry and return
    // without effect. Dictionary.Add throws if the same native address is already present.
    if (SwigDerivedClassHasMethod("onFirmwareUpdateProgress", swigMethodTypes0))
      lock (swigGCHandleMap)
      {
        swigGCHandleMap.Add(this.swigCPtr.Handle, swigGCHandle);
      }
    // The same static delegate is registered for every instance; the native address passed back is
    // what tells instances apart.
    BrimetoBrasatecCommonPINVOKE.IFirmwareUpdateProgressListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void UnregisterDirector()
  {
    lock (swigGCHandleMap)
    {
      swigGCHandleMap.Remove(this.swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Scans the runtime type's public and non-public instance methods for the given name with
  /// exactly matching parameter types. For a plain instance the match is the base method itself,
  /// which gives false. For a subclass that overrides onFirmwareUpdateProgress(int), the match is
  /// declared by the subclass, which gives true.
  /// </summary>
  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo[] methodInfos = GetType().GetMethods(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic);
    System.Reflection.MethodInfo foundMethod = null;
    foreach (System.Reflection.MethodInfo methodInfo in methodInfos) {
      if (methodInfo.Name != methodName)
        continue;
      System.Reflection.ParameterInfo[] parameters = methodInfo.GetParameters();
      if (parameters == null || parameters.Length != methodTypes.Length)
        continue;
      bool parametersMatch = true;
      for (int i = 0; i < parameters.Length; i++) {
        if (parameters[i].ParameterType != methodTypes[i]) {
          parametersMatch = false;
          break;
        }
      }
      if (parametersMatch) {
        foundMethod = methodInfo;
        break;
      }
    }
    // The first match wins; only a method declared in a subclass counts.
    bool hasDerivedMethod = foundMethod != null && foundMethod.DeclaringType.IsSubclassOf(typeof(IFirmwareUpdateProgressListenerProxy));
    return hasDerivedMethod;
  }

  // ref is called to prevent the C# GC from collecting the delegate as it's not referenced by C# code (member variable used to hold reference).
  private static SwigDelegateIFirmwareUpdateProgressListenerProxy_0 swigDelegate0 = new SwigDelegateIFirmwareUpdateProgressListenerProxy_0(SwigDirectorMethodonFirmwareUpdateProgress);
  private GCHandle swigGCHandle;
  /// <summary>
  /// The parameter list of onFirmwareUpdateProgress, a single int, used by the override check.
  /// </summary>
  private static Type[] swigMethodTypes0 = new Type[] { typeof(int) };

  /// <summary>
  /// Native entry point for progress: looks up the wrapper by native pointer under the map lock and
  /// forwards the value outside it; an unregistered pointer or a collected wrapper is skipped.
  /// </summary>
  private static void SwigDirectorMethodonFirmwareUpdateProgress(IntPtr intPtr, int progress) {
    IFirmwareUpdateProgressListenerProxy obj = null;
    GCHandle handle;
    lock (swigGCHandleMap)
    {
      if (!swigGCHandleMap.TryGetValue(intPtr, out handle)) return;
    }
    obj = (IFirmwareUpdateProgressListenerProxy)handle.Target;
    if (obj != null) obj.onFirmwareUpdateProgress(progress);
  }

  /// <summary>
  /// Shared by all instances and by callbacks from any thread, so every access locks on the
  /// dictionary itself.
  /// </summary>
  private static Dictionary<System.IntPtr, GCHandle> swigGCHandleMap = new Dictionary<System.IntPtr, GCHandle>();

}

}
