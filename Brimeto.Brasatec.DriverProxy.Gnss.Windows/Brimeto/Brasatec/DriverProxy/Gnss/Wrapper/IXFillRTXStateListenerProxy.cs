/*
 * Wraps a native listener object and routes its state-change callbacks into managed code. The
 * public constructor creates and owns the native object and then connects it. Connecting takes a
 * weak GCHandle to this instance, stores it in a class-wide dictionary keyed by the native pointer
 * when a subclass overrides onXFillRTXStateChanged, and gives native code one static delegate.
 * That handler looks up the instance by the pointer it receives. Dispose deletes the owned native
 * object and removes the entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IXFillRTXStateListenerProxy : global::System.IDisposable {
  /// <summary>
  /// Native pointer paired with this object; it is reset to zero on Dispose, so any later Dispose
  /// call does no native work.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True only when this proxy must delete the native object; the public constructor sets it, while
  /// internal callers choose.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle to this instance, stored in the static dictionary so callbacks can find it without
  /// keeping it alive.
  /// </summary>
  private GCHandle swigDelegateIXFillRTXStateListenerProxy;

  internal IXFillRTXStateListenerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy maps to a zero handle instead of throwing.
  /// </summary>
  internal static HandleRef GetCPtr(IXFillRTXStateListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IXFillRTXStateListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        // Ownership is cleared before the native delete, and the registration is removed only for
        // owned instances, which are the ones the public constructor connected.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IXFillRTXStateListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is IXFillRTXStateListenerProxy) {
        IXFillRTXStateListenerProxy otherProxy = (IXFillRTXStateListenerProxy)obj;
        // Identity is the native address: proxies over the same pointer are equal, and so are any
        // two disposed proxies, both being zero.
        equal = (this.swigCPtr.Handle.ToInt64() == otherProxy.swigCPtr.Handle.ToInt64());
      }
      return equal;
    }

    public override int GetHashCode() {
      return (int)this.swigCPtr.Handle.ToInt64();
  }


	   public virtual void onXFillRTXStateChanged(XFillRTXStateUpdateProxy xfillStateUpdate) {
	     NativeBindings.IXFillRTXStateListenerProxy_onXFillRTXStateChanged(swigCPtr, XFillRTXStateUpdateProxy.GetHandle(xfillStateUpdate));
	     if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
	   }

  /// <summary>
  /// A native error is rethrown before connecting, so a failed construction never registers a
  /// handle.
  /// </summary>
  public IXFillRTXStateListenerProxy() : this(NativeBindings.new_IXFillRTXStateListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  public delegate void RtxStateCallback(global::System.IntPtr intPtr, global::System.IntPtr xfillStateUpdate);

  private void SwigDirectorConnect() {
    GCHandle gch = GCHandle.Alloc(this, GCHandleType.Weak);
    swigDelegateIXFillRTXStateListenerProxy = gch;
    // Only an overriding subclass is registered, so a plain instance gets no managed callbacks;
    // native code receives the static delegate either way.
    bool derived = Swigcallbacks("onXFillRTXStateChanged",__swigtype1);

    if (derived) {
      lock (SwigGCHandleDictionaryGNSSDriver) {
      // Dictionary.Add throws if this native pointer is already registered.
      SwigGCHandleDictionaryGNSSDriver.Add(swigCPtr.Handle, swigDelegateIXFillRTXStateListenerProxy);
      }
    }

    NativeBindings.IXFillRTXStateListenerProxy_RTXStateChangedCallback(swigCPtr, swigDelegateIXFillRTXStateListenerProxy_0);
  }

  private void SwigDirectorDisconnect() {
    lock (SwigGCHandleDictionaryGNSSDriver) {
    SwigGCHandleDictionaryGNSSDriver.Remove(swigCPtr.Handle);
    }
  }

  private static Type[] __swigtype1 = new Type[] { typeof(global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.XFillRTXStateUpdateProxy) };

  /// <summary>
  /// Scans public and non-public instance methods for the first whose name and parameter types
  /// match exactly, and returns true only if that match is declared in a strict subclass. Example:
  /// for Foo deriving from this class and overriding the handler, the match is declared by Foo, so
  /// the result is true; on a base instance it is declared here, and a type is not its own
  /// subclass, so the result is false.
  /// </summary>
  private bool Swigcallbacks(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo[] methods = this.GetType().GetMethods(
      System.Reflection.BindingFlags.NonPublic |
      System.Reflection.BindingFlags.Instance |
      System.Reflection.BindingFlags.Public);
    System.Reflection.MethodInfo methodInfo = null;
    for (int i = 0; i < methods.Length; ++i) {
      if (methods[i].Name == methodName) {
        System.Reflection.ParameterInfo[] parameters = methods[i].GetParameters();

        if (parameters != null) {
          if (parameters.Length == methodTypes.Length) {
            bool parametersMatched = true;
            for (int j = 0; j < parameters.Length; ++j) {
              if (parameters[j].ParameterType != methodTypes[j]) {
                parametersMatched = false;
                break; // method not matched
              }
            }

            if (parametersMatched) {
              methodInfo = methods[i];
              break; // method matched
            }
          }
        }
      }
    }

    return ((methodInfo != null) && methodInfo.DeclaringType.IsSubclassOf(typeof(IXFillRTXStateListenerProxy)));
  }

  /// <summary>
  /// A static field keeps this delegate reachable for as long as native code may call it.
  /// </summary>
  private static RtxStateCallback swigDelegateIXFillRTXStateListenerProxy_0 = new RtxStateCallback(SwigDirectorOnXFillRTXStateChanged);

  /// <summary>
  /// Runs on native callback; a handle missing from the dictionary is skipped.
  /// </summary>
  private static void SwigDirectorOnXFillRTXStateChanged(System.IntPtr intPtr, global::System.IntPtr xfillStateUpdate) {
    GCHandle gch;
    lock (SwigGCHandleDictionaryGNSSDriver) {
    // The pointer native code passes back is the key that SwigDirectorConnect registered.
    if (!SwigGCHandleDictionaryGNSSDriver.TryGetValue(intPtr, out gch)) return;
    }

    //this line throws the exception if the type doesn't match
    IXFillRTXStateListenerProxy cSharpInstance = (IXFillRTXStateListenerProxy)gch.Target;
    // The handle is weak, so a collected listener leaves a null target and the event is dropped.
    if (cSharpInstance == null) return;
    cSharpInstance.onXFillRTXStateChanged(new XFillRTXStateUpdateProxy(xfillStateUpdate, false));
  }

  // Dictionary that maps unmanaged pointers to their corresponding System.Runtime.InteropServices.GCHandle objects.
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> SwigGCHandleDictionaryGNSSDriver = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
}
}
