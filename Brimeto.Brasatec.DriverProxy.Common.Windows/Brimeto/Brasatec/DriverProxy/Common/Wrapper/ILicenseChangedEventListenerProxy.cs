/*
 * Wraps a native license-changed listener so that managed subclasses can receive its callback. The
 * parameterless constructor creates a native object that this proxy owns, then connects one static
 * delegate to it. When native code calls that delegate with its object pointer, the static
 * dictionary maps the pointer to a weak handle of the managed proxy, and the virtual
 * onLicenseChangedEvent runs on it. Dispose deletes an owned native object once and then removes
 * the proxy's dictionary entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class ILicenseChangedEventListenerProxy : IDisposable {
  /// <summary>
  /// Native object pointer. Dispose sets it to zero, so any later Dispose call skips all native
  /// work.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True only when this proxy must delete the native object. It is cleared before deletion, so the
  /// object is freed at most once.
  /// </summary>
  protected bool swigCMemOwn;

  public ILicenseChangedEventListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ILicenseChangedEventListenerProxy obj) {
    // A null proxy maps to a zero handle, so native calls receive a null pointer.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILicenseChangedEventListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock makes an explicit Dispose and the finalizer run one at a time on the same instance.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
	if (swigCMemOwn) {
	  swigCMemOwn = false;
	  BrimetoBrasatecCommonPINVOKE.delete_ILicenseChangedEventListenerProxy(swigCPtr);
	  SwigDirectorDisconnect();
	}
	swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public delegate void SwigDelegateILicenseChangedEventListenerProxy_0(IntPtr intPtr);

  /// <summary>
  /// The delegate is held in a static field so it stays reachable while native code keeps its
  /// function pointer. A delegate that is no longer referenced could be collected under native
  /// code.
  /// </summary>
  private readonly static SwigDelegateILicenseChangedEventListenerProxy_0 SwigDelegateILicenseChangedEventListenerProxy_0Instance = new SwigDelegateILicenseChangedEventListenerProxy_0(SwigDirectorOnLicenseChangedEvent);
  private readonly static Type[] SwigMethodTypes0 = new Type[] { };

  /// <summary>
  /// Shared by every instance and keyed by native pointer. Each read or write locks the dictionary
  /// itself.
  /// </summary>
  private static Dictionary<IntPtr, GCHandle> SwigDirectorMethodDictionary = new Dictionary<IntPtr, GCHandle>();

  public override bool Equals(object obj) {
    bool equal = false;
    // Two proxies are equal when they wrap the same native address, even if they are distinct
    // managed objects.
    if (obj is ILicenseChangedEventListenerProxy)
      equal = (((ILicenseChangedEventListenerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // The cast keeps only the low 32 bits of the address, so different addresses can share a hash
    // code. Equals still tells them apart.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onLicenseChangedEvent() {
    BrimetoBrasatecCommonPINVOKE.ILicenseChangedEventListenerProxy_onLicenseChangedEvent(swigCPtr);
    // Native errors are recorded as a pending exception and rethrown here once the call returns.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public ILicenseChangedEventListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_ILicenseChangedEventListenerProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // Connecting comes after the pending-exception check, so a failed native construction throws
    // before any callback is registered.
    SwigDirectorConnect();
  }

  private GCHandle swigGCHandle;

  private void SwigDirectorConnect() {
    // A weak handle lets the proxy still be collected, because the dictionary entry does not keep
    // it alive.
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // The entry is added before the delegate is handed to native code, so the lookup in
    // SwigDirectorOnLicenseChangedEvent can find it.
    if (SwigIsMethodOverridden("onLicenseChangedEvent", SwigMethodTypes0)) {
      lock (SwigDirectorMethodDictionary) {
        SwigDirectorMethodDictionary.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    BrimetoBrasatecCommonPINVOKE.ILicenseChangedEventListenerProxy_director_connect(swigCPtr, SwigDelegateILicenseChangedEventListenerProxy_0Instance);
  }

  private void SwigDirectorDisconnect() {
    lock (SwigDirectorMethodDictionary) {
      // Remove returns false for a missing key, so disconnecting a proxy that was never registered
      // changes nothing.
      SwigDirectorMethodDictionary.Remove(swigCPtr.Handle);
    }
  }
  private bool SwigIsMethodOverridden(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = null;
    // Scans the public and non-public instance methods of the runtime type. The first method with
    // the given name and exactly matching parameter types is chosen, so an empty type array
    // selects the parameterless overload.
    System.Reflection.MethodInfo[] methodInfoArray =
      this.GetType().GetMethods(System.Reflection.BindingFlags.NonPublic |
        System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance);
    for (int i = 0; i < methodInfoArray.Length; i++) {
      if (methodInfoArray[i].Name == methodName) {
        System.Reflection.ParameterInfo[] parameters = methodInfoArray[i].GetParameters();
        if ((parameters != null) && (parameters.Length == methodTypes.Length)) {
          bool parametersEqual = true;
          for (int j = 0; j < parameters.Length; ++j) {
            if (parameters[j].ParameterType != methodTypes[j]) {
              parametersEqual = false;
              break;
            }
          }
          if (parametersEqual) {
            methodInfo = methodInfoArray[i];
            break;
          }
        }
      }
    }
    // Returns true when the matched method is declared on this class or a subclass, and false when
    // nothing matched.
    return (methodInfo != null) ? (typeof(ILicenseChangedEventListenerProxy).IsAssignableFrom(methodInfo.DeclaringType)) : false;
  }

  private static void SwigDirectorOnLicenseChangedEvent(IntPtr intPtr) {
    GCHandle gch;
    lock (SwigDirectorMethodDictionary) {
      // Looks up the pointer passed in by native code. A pointer that was never registered makes
      // the indexer throw KeyNotFoundException.
      gch = SwigDirectorMethodDictionary[intPtr];
      ((ILicenseChangedEventListenerProxy)gch.Target).onLicenseChangedEvent();
    }
  }

}

}
