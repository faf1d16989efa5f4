/*
 * Wraps a native license object in a managed class, and lets managed subclasses answer calls that
 * the native side makes back into managed code. Outgoing calls such as getEncryptedLicense go
 * through BrimetoBrasatecCommonPINVOKE, then rethrow any exception the native side left pending.
 * For incoming calls, the default constructor creates the native object and connects ten static
 * delegates. Each delegate looks up the caller's native pointer in its own static registry and
 * invokes the matching virtual method on the registered instance. Dispose deletes the native
 * object only when this instance owns it, and drops the registry entries before clearing the
 * pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

/// <summary>
/// Two pointers are kept: the base class receives the pointer converted by
/// IApplicationLicenseV2Proxy_SWIGUpcast, while this class keeps the unconverted one for its own
/// native calls and as the registry key.
/// </summary>
public class IApplicationLicenseV2Proxy : IApplicationLicenseProxy {
  /// <summary>
  /// Native pointer for this object; HandleRef keeps the managed wrapper reachable for the duration
  /// of a native call. Dispose resets it to IntPtr.Zero.
  /// </summary>
  private System.Runtime.InteropServices.HandleRef swigCPtr;
  /// <summary>
  /// Weak handle to this instance, stored in the static registries so that registering for
  /// callbacks does not by itself keep the object alive.
  /// </summary>
  private System.Runtime.InteropServices.GCHandle swigWeakHandle;

  /// <summary>
  /// cMemoryOwn decides whether Dispose deletes the native object; the default constructor passes
  /// true, while the callback wrappers built for listeners pass false.
  /// </summary>
  public IApplicationLicenseV2Proxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IApplicationLicenseV2Proxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null argument yields a zero handle, so native calls receive a null pointer instead of a
  /// NullReferenceException being thrown here.
  /// </summary>
  public static System.Runtime.InteropServices.HandleRef getCPtr(IApplicationLicenseV2Proxy obj) {
    return (obj == null) ? new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Runs only if Dispose was never called, because Dispose suppresses finalization.
  /// </summary>
  ~IApplicationLicenseV2Proxy() {
    Dispose();
  }

  public override void Dispose() {
    // Locking on the instance serializes an explicit Dispose with other Dispose calls on the same
    // object; a second call finds the handle already zero and only repeats SuppressFinalize and
    // base.Dispose.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          // The ownership flag is cleared before the delete call, so a re-entrant or repeated
          // Dispose cannot delete the same native object twice.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IApplicationLicenseV2Proxy(swigCPtr);
          // Cleanup reads swigCPtr.Handle to find the registry keys, so it has to run before the
          // handle is reset to zero on the next step.
          Cleanup();
        }
        swigCPtr = new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero);
      }
      // Suppressing finalization after a Dispose means the finalizer will not call Dispose again.
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(Object obj) {
    // Two wrappers are equal when they hold the same native address, even if they are distinct
    // managed objects.
    return (obj is IApplicationLicenseV2Proxy) && ((IApplicationLicenseV2Proxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // The 64-bit address is cast to int, which keeps the low 32 bits in an unchecked context; for
    // example, address 0x100000010 hashes to 16. Equal addresses always give equal hashes.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual string getEncryptedLicense(string applicationId) {
    // The native side may record an exception during the call instead of throwing across the
    // boundary; it is checked right after the call and rethrown in managed code.
    string ret = BrimetoBrasatecCommonPINVOKE.IApplicationLicenseV2Proxy_getEncryptedLicense(swigCPtr, applicationId);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual string getBrimetoId() {
    string ret = BrimetoBrasatecCommonPINVOKE.IApplicationLicenseV2Proxy_getBrimetoId(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void addLicenseFileChangedNotificationCallback(ILicenseChangedEventListenerProxy listener) {
    // The listener is passed by its native pointer, so the native side sees the same underlying
    // listener object that the managed wrapper holds.
    BrimetoBrasatecCommonPINVOKE.IApplicationLicenseV2Proxy_addLicenseFileChangedNotificationCallback(swigCPtr, ILicenseChangedEventListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void removeLicenseFileChangedNotificationCallback(ILicenseChangedEventListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.IApplicationLicenseV2Proxy_removeLicenseFileChangedNotificationCallback(swigCPtr, ILicenseChangedEventListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Creates and owns a new native object, rethrows any exception from its creation, and only then
  /// connects the callbacks, so no delegates are connected to a failed object.
  /// </summary>
  public IApplicationLicenseV2Proxy() : this(BrimetoBrasatecCommonPINVOKE.new_IApplicationLicenseV2Proxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    IApplicationLicenseV2Proxy obj = this;
    // A weak GCHandle lets the garbage collector reclaim this instance even while it is listed in
    // the static registries.
    System.Runtime.InteropServices.GCHandle weakRef = System.Runtime.InteropServices.GCHandle.Alloc(this, GCHandleType.Weak);
    obj.swigWeakHandle = weakRef;
    // An entry is added only when a method is declared in this class or a subclass. A native
    // callback for a method that was not registered would fail the registry lookup in its dispatch
    // method.
    if (SwigDerivedClassHasMethod("getApplicationId", swigMethodTypes0)) {
      lock(swigObjectRegistry0) {
        // Dictionary.Add throws ArgumentException if the same native address is already
        // registered, for example if a new object reuses an address whose entry was never removed.
        swigObjectRegistry0.Add(swigCPtr.Handle, swigWeakHandle);
      }
    }
    if (SwigDerivedClassHasMethod("getHostSerialNumber", swigMethodTypes1)) {
      lock(swigObjectRegistry1) {
        swigObjectRegistry1.Add(swigCPtr.Handle, swigWeakHandle);
      }
    }
    if (SwigDerivedClassHasMethod("isSensorDriverAllowed", swigMethodTypes2)) {
      lock(swigObjectRegistry2) {
        swigObjectRegistry2.Add(swigCPtr.Handle, swigWeakHandle);
      }
    }
    if (SwigDerivedClassHasMethod("isGNSSAdvancedAllowed", swigMethodTypes3)) {
      lock(swigObjectRegistry3) {
        swigObjectRegistry3.Add(swigCPtr.Handle, swigWeakHandle);
      }
    }
    if (SwigDerivedClassHasMethod("isTotalStationAdvancedAllowed", swigMethodTypes4)) {
      lock(swigObjectRegistry4) {
        swigObjectRegistry4.Add(swigCPtr.Handle, swigWeakHandle);
      }
    }
    if (SwigDerivedClassHasMethod("getLicenseType", swigMethodTypes5)) {
      lock(swigObjectRegistry5) {
        swigObjectRegistry5.Add(swigCPtr.Handle, swigWeakHandle);
      }
    }
    if (SwigDerivedClassHasMethod("getEncryptedLicense", swigMethodTypes6)) {
      lock(swigObjectRegistry6) {
        swigObjectRegistry6.Add(swigCPtr.Handle, swigWeakHandle);
      }
    }
    if (SwigDerivedClassHasMethod("getBrimetoId", swigMethodTypes7)) {
      lock(swigObjectRegistry7) {
        swigObjectRegistry7.Add(swigCPtr.Handle, swigWeakHandle);
      }
    }
    if (SwigDerivedClassHasMethod("addLicenseFileChangedNotificationCallback", swigMethodTypes8)) {
      lock(swigObjectRegistry8) {
        swigObjectRegistry8.Add(swigCPtr.Handle, swigWeakHandle);
      }
    }
    if (SwigDerivedClassHasMethod("removeLicenseFileChangedNotificationCallback", swigMethodTypes9)) {
      lock(swigObjectRegistry9) {
        swigObjectRegistry9.Add(swigCPtr.Handle, swigWeakHandle);
      }
    }
    // All ten delegates are handed over at once, whether or not their method was registered; the
    // registries decide which instances can actually be reached.
    BrimetoBrasatecCommonPINVOKE.IApplicationLicenseV2Proxy_director_connect(swigCPtr, swigDelegate0, swigDelegate1, swigDelegate2, swigDelegate3, swigDelegate4, swigDelegate5, swigDelegate6, swigDelegate7, swigDelegate8, swigDelegate9);
  }

  private void Cleanup() {
    // Dictionary.Remove returns false for a missing key, so removing entries for methods that were
    // never registered does nothing.
    lock(swigObjectRegistry0) {
      swigObjectRegistry0.Remove(swigCPtr.Handle);
    }
    lock(swigObjectRegistry1) {
      swigObjectRegistry1.Remove(swigCPtr.Handle);
    }
    lock(swigObjectRegistry2) {
      swigObjectRegistry2.Remove(swigCPtr.Handle);
    }
    lock(swigObjectRegistry3) {
      swigObjectRegistry3.Remove(swigCPtr.Handle);
    }
    lock(swigObjectRegistry4) {
      swigObjectRegistry4.Remove(swigCPtr.Handle);
    }
    lock(swigObjectRegistry5) {
      swigObjectRegistry5.Remove(swigCPtr.Handle);
    }
    lock(swigObjectRegistry6) {
      swigObjectRegistry6.Remove(swigCPtr.Handle);
    }
    lock(swigObjectRegistry7) {
      swigObjectRegistry7.Remove(swigCPtr.Handle);
    }
    lock(swigObjectRegistry8) {
      swigObjectRegistry8.Remove(swigCPtr.Handle);
    }
    lock(swigObjectRegistry9) {
      swigObjectRegistry9.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Finds an instance method with the given name and exact parameter types, searching public and
  /// non-public members. It returns true only when that method is declared in this class or a
  /// subclass, so base-class versions do not count as overrides. For example, getBrimetoId
  /// declared only here still returns true. That case is safe only because native code should not
  /// route it back here in a loop.
  /// </summary>
  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = null;
    System.Reflection.MethodInfo[] methods = this.GetType().GetMethods(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
    for (int i = 0; i < methods.Length; ++i) {
      // The first method whose name and exact parameter types both match is taken; overloads with
      // other parameter lists are skipped.
      if (methods[i].Name.Equals(methodName)) {
        System.Reflection.ParameterInfo[] parameters = methods[i].GetParameters();
        if (parameters != null && parameters.Length == methodTypes.Length) {
          bool parametersAsExpected = true;
          for (int p = 0; p < parameters.Length; ++p) {
            if (parameters[p].ParameterType != methodTypes[p]) {
              parametersAsExpected = false;
              break;
            }
          }
          if (parametersAsExpected) {
            methodInfo = methods[i];
            break;
          }
        }
      }
    }

    // A worked case: in a subclass that overrides getHostSerialNumber, its DeclaringType is the
    // subclass, so the check returns true. A getApplicationId inherited unchanged from the base
    // class reports the base class, so it returns false and is never registered.
    if (methodInfo == null) {
      return false;
    }
    return typeof(IApplicationLicenseV2Proxy).IsAssignableFrom(methodInfo.DeclaringType);
  }


  /// <summary>
  /// Each delegate receives the native object's address as intPtr, which is used as the registry
  /// key, followed by that method's own arguments.
  /// </summary>
  public delegate string SwigDelegateIApplicationLicenseV2Proxy_0(IntPtr intPtr);

  public delegate string SwigDelegateIApplicationLicenseV2Proxy_1(IntPtr intPtr);

  public delegate bool SwigDelegateIApplicationLicenseV2Proxy_2(IntPtr intPtr, string sensorModel);

  public delegate bool SwigDelegateIApplicationLicenseV2Proxy_3(IntPtr intPtr);

  public delegate bool SwigDelegateIApplicationLicenseV2Proxy_4(IntPtr intPtr);

  public delegate int SwigDelegateIApplicationLicenseV2Proxy_5(IntPtr intPtr);

  public delegate string SwigDelegateIApplicationLicenseV2Proxy_6(IntPtr intPtr, string applicationId);

  public delegate string SwigDelegateIApplicationLicenseV2Proxy_7(IntPtr intPtr);

  public delegate void SwigDelegateIApplicationLicenseV2Proxy_8(IntPtr intPtr, IntPtr listener);

  public delegate void SwigDelegateIApplicationLicenseV2Proxy_9(IntPtr intPtr, IntPtr listener);

  /// <summary>
  /// Being static, these delegate instances stay reachable for the life of the type, so the garbage
  /// collector does not reclaim them while native code may still call them.
  /// </summary>
  private static SwigDelegateIApplicationLicenseV2Proxy_0 swigDelegate0 = new SwigDelegateIApplicationLicenseV2Proxy_0(SwigDirectorPinvokeMethod0);
  private static SwigDelegateIApplicationLicenseV2Proxy_1 swigDelegate1 = new SwigDelegateIApplicationLicenseV2Proxy_1(SwigDirectorPinvokeMethod1);
  private static SwigDelegateIApplicationLicenseV2Proxy_2 swigDelegate2 = new SwigDelegateIApplicationLicenseV2Proxy_2(SwigDirectorPinvokeMethod2);
  private static SwigDelegateIApplicationLicenseV2Proxy_3 swigDelegate3 = new SwigDelegateIApplicationLicenseV2Proxy_3(SwigDirectorPinvokeMethod3);
  private static SwigDelegateIApplicationLicenseV2Proxy_4 swigDelegate4 = new SwigDelegateIApplicationLicenseV2Proxy_4(SwigDirectorPinvokeMethod4);
  private static SwigDelegateIApplicationLicenseV2Proxy_5 swigDelegate5 = new SwigDelegateIApplicationLicenseV2Proxy_5(SwigDirectorPinvokeMethod5);
  private static SwigDelegateIApplicationLicenseV2Proxy_6 swigDelegate6 = new SwigDelegateIApplicationLicenseV2Proxy_6(SwigDirectorPinvokeMethod6);
  private static SwigDelegateIApplicationLicenseV2Proxy_7 swigDelegate7 = new SwigDelegateIApplicationLicenseV2Proxy_7(SwigDirectorPinvokeMethod7);
  private static SwigDelegateIApplicationLicenseV2Proxy_8 swigDelegate8 = new SwigDelegateIApplicationLicenseV2Proxy_8(SwigDirectorPinvokeMethod8);
  private static SwigDelegateIApplicationLicenseV2Proxy_9 swigDelegate9 = new SwigDelegateIApplicationLicenseV2Proxy_9(SwigDirectorPinvokeMethod9);

  /// <summary>
  /// Index i ties together three things: the parameter types checked by SwigDerivedClassHasMethod,
  /// registry i and delegate i. Reordering one without the others would dispatch calls to the wrong
  /// method.
  /// </summary>
  private static Type[] swigMethodTypes0 = new Type[] {  };
  private static System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> swigObjectRegistry0 = new System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();
  private static Type[] swigMethodTypes1 = new Type[] {  };
  private static System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> swigObjectRegistry1 = new System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();
  private static Type[] swigMethodTypes2 = new Type[] { typeof(string) };
  private static System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> swigObjectRegistry2 = new System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();
  private static Type[] swigMethodTypes3 = new Type[] {  };
  private static System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> swigObjectRegistry3 = new System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();
  private static Type[] swigMethodTypes4 = new Type[] {  };
  private static System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> swigObjectRegistry4 = new System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();
  private static Type[] swigMethodTypes5 = new Type[] {  };
  private static System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> swigObjectRegistry5 = new System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();
  private static Type[] swigMethodTypes6 = new Type[] { typeof(string) };
  private static System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> swigObjectRegistry6 = new System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();
  private static Type[] swigMethodTypes7 = new Type[] {  };
  private static System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> swigObjectRegistry7 = new System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();
  private static Type[] swigMethodTypes8 = new Type[] { typeof(ILicenseChangedEventListenerProxy) };
  private static System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> swigObjectRegistry8 = new System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();
  private static Type[] swigMethodTypes9 = new Type[] { typeof(ILicenseChangedEventListenerProxy) };
  private static System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> swigObjectRegistry9 = new System.Collections.Generic.Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();

  /// <summary>
  /// Looks up the instance registered for the native address and calls its virtual method, so an
  /// override in a subclass supplies the answer to the native caller.
  /// </summary>
  private static string SwigDirectorPinvokeMethod0(IntPtr intPtr) {
    string ret;
    System.Runtime.InteropServices.GCHandle h;
    lock(swigObjectRegistry0) {
      // The Dictionary indexer throws KeyNotFoundException when the address has no entry, for
      // example after Dispose has run Cleanup.
      h = swigObjectRegistry0[intPtr];
      // The lock stays held during the managed call, so concurrent callbacks through this registry
      // run one at a time, and a Cleanup waiting on the same lock blocks until the call returns.
      ret = ((IApplicationLicenseV2Proxy)h.Target).getApplicationId();
    }
    return ret;
  }

  private static string SwigDirectorPinvokeMethod1(IntPtr intPtr) {
    string ret;
    System.Runtime.InteropServices.GCHandle h;
    lock(swigObjectRegistry1) {
      h = swigObjectRegistry1[intPtr];
      ret = ((IApplicationLicenseV2Proxy)h.Target).getHostSerialNumber();
    }
    return ret;
  }

  private static bool SwigDirectorPinvokeMethod2(IntPtr intPtr, string sensorModel) {
    bool ret;
    System.Runtime.InteropServices.GCHandle h;
    lock(swigObjectRegistry2) {
      h = swigObjectRegistry2[intPtr];
      ret = ((IApplicationLicenseV2Proxy)h.Target).isSensorDriverAllowed(sensorModel);
    }
    return ret;
  }

  private static bool SwigDirectorPinvokeMethod3(IntPtr intPtr) {
    bool ret;
    System.Runtime.InteropServices.GCHandle h;
    lock(swigObjectRegistry3) {
      h = swigObjectRegistry3[intPtr];
      ret = ((IApplicationLicenseV2Proxy)h.Target).isGNSSAdvancedAllowed();
    }
    return ret;
  }

  private static bool SwigDirectorPinvokeMethod4(IntPtr intPtr) {
    bool ret;
    System.Runtime.InteropServices.GCHandle h;
    lock(swigObjectRegistry4) {
      h = swigObjectRegistry4[intPtr];
      ret = ((IApplicationLicenseV2Proxy)h.Target).isTotalStationAdvancedAllowed();
    }
    return ret;
  }

  private static int SwigDirectorPinvokeMethod5(IntPtr intPtr) {
    int ret;
    System.Runtime.InteropServices.GCHandle h;
    lock(swigObjectRegistry5) {
      h = swigObjectRegistry5[intPtr];
      // The result of getLicenseType is converted to int because the native delegate signature
      // returns a plain int.
      ret = (int)((IApplicationLicenseV2Proxy)h.Target).getLicenseType();
    }
    return ret;
  }

  private static string SwigDirectorPinvokeMethod6(IntPtr intPtr, string applicationId) {
    string ret;
    System.Runtime.InteropServices.GCHandle h;
    lock(swigObjectRegistry6) {
      h = swigObjectRegistry6[intPtr];
      ret = ((IApplicationLicenseV2Proxy)h.Target).getEncryptedLicense(applicationId);
    }
    return ret;
  }

  private static string SwigDirectorPinvokeMethod7(IntPtr intPtr) {
    string ret;
    System.Runtime.InteropServices.GCHandle h;
    lock(swigObjectRegistry7) {
      h = swigObjectRegistry7[intPtr];
      ret = ((IApplicationLicenseV2Proxy)h.Target).getBrimetoId();
    }
    return ret;
  }

  private static void SwigDirectorPinvokeMethod8(IntPtr intPtr, IntPtr listener) {
    System.Runtime.InteropServices.GCHandle h;
    lock(swigObjectRegistry8) {
      // The listener address is wrapped in a new proxy with the ownership argument set to false.
      // In this class's own constructor, false means Dispose does not delete the native object.
      h = swigObjectRegistry8[intPtr];
      ((IApplicationLicenseV2Proxy)h.Target).addLicenseFileChangedNotificationCallback(new Brimeto.Brasatec.DriverProxy.Common.Wrapper.ILicenseChangedEventListenerProxy(listener, false));
    }
  }

  private static void SwigDirectorPinvokeMethod9(IntPtr intPtr, IntPtr listener) {
    System.Runtime.InteropServices.GCHandle h;
    lock(swigObjectRegistry9) {
      // Same lookup as for adding a listener, but through registry 9, so removal reaches the
      // instance only if removeLicenseFileChangedNotificationCallback was registered for it.
      h = swigObjectRegistry9[intPtr];
      ((IApplicationLicenseV2Proxy)h.Target).removeLicenseFileChangedNotificationCallback(new Brimeto.Brasatec.DriverProxy.Common.Wrapper.ILicenseChangedEventListenerProxy(listener, false));
    }
  }
}

}
