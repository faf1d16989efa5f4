/*
 * Bridges a native data listener to managed code both ways: managed calls to onDataUpdate reach
 * the native implementation, and native callbacks reach an override in a derived class. The public
 * constructor creates and owns a native listener, then connects it. A weak handle to this object
 * is stored in a static map under its native pointer, only if the runtime type overrides
 * onDataUpdate, and one shared static delegate is handed to native code. Callbacks arrive in
 * SwigDirectorOnDataUpdate, which finds the object by pointer and dispatches virtually. Dispose
 * deletes the native listener and removes the map entry.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;

public class IDataListenerProxy : System.IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak, so the map entry alone does not keep the listener alive; once it is collected, callbacks
  /// for its pointer find a null target.
  /// </summary>
  private GCHandle thisGCHandle;

  internal IDataListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// The exception check comes before connecting, so a failed native construction never registers a
  /// pointer in the map.
  /// </summary>
  public IDataListenerProxy() : this(TotalStationCalibration.NativeBindings.CSharp_new_IDataListenerProxy(), true) {
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  internal static HandleRef GetHandleRef(IDataListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IDataListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          TotalStationCalibration.NativeBindings.CSharp_delete_IDataListenerProxy(swigCPtr);
          // Disconnect runs before the pointer is zeroed below because the map key is the current
          // pointer value; in the reverse order, Remove would look up zero and leave the entry
          // behind. Remove on a pointer that was never registered does nothing.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool result;
    if (obj == null) result = false;
    else result = (obj as IDataListenerProxy == null) ? false : ((IDataListenerProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
    return result;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onDataUpdate(DataUpdateProxy dataUpdate) {
    // Forwards to the native onDataUpdate with the update's pointer; a derived class overrides
    // this to receive native callbacks instead.
    TotalStationCalibration.NativeBindings.CSharp_IDataListenerProxy_onDataUpdate(swigCPtr, DataUpdateProxy.GetCPtr(dataUpdate));
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public delegate void SwigDelegateIDataListenerProxy_0(IntPtr intPtr, IntPtr dataUpdate);
  /// <summary>
  /// Held in a static field so the delegate given to native code stays reachable; one instance
  /// serves every listener, and the native pointer argument selects the target.
  /// </summary>
  private static SwigDelegateIDataListenerProxy_0 swigDelegate0 = new SwigDelegateIDataListenerProxy_0(SwigDirectorOnDataUpdate);

  private void SwigDirectorConnect() {
    thisGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    if (SwigDerivedClassHasMethod("onDataUpdate", swigMethodTypes0)) {
      lock (swigDelegateMapping) {
        // Dictionary.Add throws if this pointer is already registered, so each native listener
        // maps to at most one wrapper.
        swigDelegateMapping.Add(this.swigCPtr.Handle, thisGCHandle);
      }
    }

    // The delegate is connected even when no override exists; a callback for a pointer without an
    // entry then finds nothing to call.
    TotalStationCalibration.NativeBindings.CSharp_IDataListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock (swigDelegateMapping) {
      swigDelegateMapping.Remove(this.swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = null;
    // Covers public and non-public instance methods of the runtime type, inherited ones included;
    // for a derived class that overrides onDataUpdate, the match found is the override, declared
    // by that class.
    System.Reflection.MethodInfo[] methodInfoArray = this.GetType().GetMethods(System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance);

    for (int i = 0; i<methodInfoArray.Length; ++i) {
      if (methodInfoArray[i].Name == methodName) {
        System.Reflection.ParameterInfo[] param = methodInfoArray[i].GetParameters();
        if (param != null) {
          if (param.Length == methodTypes.Length) {
            bool sameMethod = true;
            for (int j=0; j<param.Length; ++j) {
              // Parameter types must match exactly, so an onDataUpdate overload taking any type
              // other than DataUpdateProxy is not counted.
              if (param[j].ParameterType != methodTypes[j]) {
                sameMethod = false;
                break;
              }
            }
            if (sameMethod == true) {
              methodInfo = methodInfoArray[i];
              break;
            }
          }
        }
      }
    }

    if (methodInfo == null) {
      return false;
    } else {
      // Only a match declared in a derived type counts, so the base method alone is not an
      // override.
      return methodInfo.DeclaringType.IsSubclassOf(typeof(IDataListenerProxy));
    }
  }

  private static Type[] swigMethodTypes0 = new Type[] { typeof(DataUpdateProxy) };
  /// <summary>
  /// Keyed by native listener pointer and shared by all instances; it is locked on every access
  /// because callbacks look it up while constructors and Dispose change it.
  /// </summary>
  private static Dictionary< IntPtr, GCHandle > swigDelegateMapping = new Dictionary<IntPtr, GCHandle>();

  private static void SwigDirectorOnDataUpdate(IntPtr intPtr, IntPtr dataUpdate) {
    GCHandle gch;
    lock (swigDelegateMapping) {
      // Nothing to call if the pointer was never registered or has been removed, or if the weak
      // handle's object was collected.
      if (!swigDelegateMapping.TryGetValue(intPtr, out gch)) return;
    }
    IDataListenerProxy target = (IDataListenerProxy)(gch.Target);
    // The update is wrapped without ownership, so disposing it in a handler leaves the native
    // update alone; the lock is already released, so handler code runs outside it.
    if (target != null) target.onDataUpdate(new DataUpdateProxy(dataUpdate, false));
  }
}

}
