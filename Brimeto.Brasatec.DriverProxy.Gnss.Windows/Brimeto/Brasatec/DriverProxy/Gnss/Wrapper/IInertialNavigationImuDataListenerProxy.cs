/*
 * Lets managed code receive IMU data updates from native code by subclassing and overriding
 * onImuDataUpdate. The public constructor creates and owns a native listener. It then calls
 * register, which keeps a weak handle, adds the instance to a static lookup keyed by native
 * pointer if the method is overridden, and hands native code a static callback. The callback finds
 * the instance by pointer and calls its override. Dispose deletes the native listener and removes
 * the lookup entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using App.Gnss;

public class IInertialNavigationImuDataListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak, so the lookup entry does not keep the listener alive.
  /// </summary>
  private GCHandle swigCSharpWeakRef;

  internal IInertialNavigationImuDataListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IInertialNavigationImuDataListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IInertialNavigationImuDataListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IInertialNavigationImuDataListenerProxy(swigCPtr);
          // unregister removes the entry keyed by swigCPtr.Handle, so it must run before the
          // handle is reset to zero below.
          unregister();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if ((!(obj == null)) && (obj is IInertialNavigationImuDataListenerProxy)) {
          equal = (((IInertialNavigationImuDataListenerProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
          }
      return equal;
  } // Equals

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  } // GetHashCode


  public virtual void onImuDataUpdate(InertialNavigationImuDataUpdateProxy imuDataUpdate) {
    // This base version forwards the update to the native listener. Instances that do not override
    // it are never added to the lookup, so the native callback cannot route back into it.
    NativeBindings.IInertialNavigationImuDataListenerProxy_onImuDataUpdate(swigCPtr, InertialNavigationImuDataUpdateProxy.GetCPtr(imuDataUpdate));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public delegate void SwigDelegateIInertialNavigationImuDataListenerProxy_0(IntPtr intPtr, IntPtr imuDataUpdate);
  /// <summary>
  /// Held in a static field so the delegate handed to native code stays reachable; if it were
  /// collected, native code would be left calling a dead function pointer.
  /// </summary>
  private static SwigDelegateIInertialNavigationImuDataListenerProxy_0 SwigDelegateIInertialNavigationImuDataListenerProxy_0Cb = new SwigDelegateIInertialNavigationImuDataListenerProxy_0(SwigDirectorIInertialNavigationImuDataListenerProxy_onImuDataUpdateCb);
  private static Type[] SwigMethodTypes0 = new Type[]{typeof(InertialNavigationImuDataUpdateProxy)};
  /// <summary>
  /// Shared by all listeners, and every read and write locks on it.
  /// </summary>
  private static Dictionary<IntPtr, GCHandle> swigCSharpInstanceLookup = new Dictionary<IntPtr, GCHandle>();
  public IInertialNavigationImuDataListenerProxy() : this(NativeBindings.new_IInertialNavigationImuDataListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    register();
  }

  private void register() {
      this.swigCSharpWeakRef = GCHandle.Alloc(this, GCHandleType.Weak);
      if (this.MethodIsOverridden("onImuDataUpdate", SwigMethodTypes0)) {
        lock(IInertialNavigationImuDataListenerProxy.swigCSharpInstanceLookup)
        {
          IInertialNavigationImuDataListenerProxy.swigCSharpInstanceLookup.Add(this.swigCPtr.Handle, this.swigCSharpWeakRef);
        }
      }
      // The callback is set for every instance. The static callback then ignores pointers that
      // have no lookup entry.
      NativeBindings.IInertialNavigationImuDataListenerProxy_director_callback_set(swigCPtr, SwigDelegateIInertialNavigationImuDataListenerProxy_0Cb);
  }

  private void unregister() {
    lock(IInertialNavigationImuDataListenerProxy.swigCSharpInstanceLookup)
    {
      IInertialNavigationImuDataListenerProxy.swigCSharpInstanceLookup.Remove(this.swigCPtr.Handle);
    }
  }

  private bool MethodIsOverridden(string methodName, Type[] methodTypes) {
    // get the method info
    System.Reflection.MethodInfo methodInfo = null;
    System.Reflection.MethodInfo[] methods = this.GetType().GetMethods(	System.Reflection.BindingFlags.Instance | 
        System.Reflection.BindingFlags.Public |	System.Reflection.BindingFlags.NonPublic);
    for (int i = 0; i < methods.Length; ++i) {
        // Example: a subclass overriding onImuDataUpdate(InertialNavigationImuDataUpdateProxy)
        // returns that override from GetMethods, and its name and single parameter type match, so
        // it is selected.
        if (methods[i].Name == methodName) {
            System.Reflection.ParameterInfo[] parameters = methods[i].GetParameters();
            if ((parameters != null) && (parameters.Length == methodTypes.Length)) {
                bool methodFound = true;
                for (int j = 0; j < parameters.Length; ++j) {
                    if (parameters[j].ParameterType != methodTypes[j]) {
                        methodFound = false;
                        break;
                    }
                }
                if (methodFound) {
                    methodInfo = methods[i];
                    break;
                }
            }
        }
    }
    // For a plain instance, the matched method is declared on this class itself. IsSubclassOf is
    // false for a type compared with itself, so only a subclass override yields true below.
    if (methodInfo == null) {
      return false;
    }
  
    // The declaring type must be a subclass of this class for the match to count.
    return methodInfo.DeclaringType.IsSubclassOf(typeof(IInertialNavigationImuDataListenerProxy));
  }

  /// <summary>
  /// Runs when native code raises an update; a key missing from the lookup is skipped.
  /// </summary>
  private static void SwigDirectorIInertialNavigationImuDataListenerProxy_onImuDataUpdateCb(IntPtr intPtr, IntPtr imuDataUpdate) {
    GCHandle instanceRoot;
    lock(swigCSharpInstanceLookup)
    {
      if (!swigCSharpInstanceLookup.TryGetValue(intPtr, out instanceRoot)) return;
    }
    // Once the weakly held instance has been collected, Target is null, so the update is dropped.
    IInertialNavigationImuDataListenerProxy instance = instanceRoot.Target as IInertialNavigationImuDataListenerProxy;
    if (instance != null) {
      // Passing false marks the wrapper as not owning the native update.
      instance.onImuDataUpdate(new InertialNavigationImuDataUpdateProxy(imuDataUpdate, false));
    }
  }

}

}
