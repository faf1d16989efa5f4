/*
 * Wraps a native communicator object in a managed class and lets managed subclasses stand in for
 * its virtual methods when native code calls them. The parameterless constructor creates the
 * native object. It then checks which of ten methods the runtime type overrides and records each
 * override in a static per-method dictionary keyed by the native pointer. Native code calls back
 * through ten static delegates handed over at connect time; each one looks up the weak handle
 * stored for the pointer and invokes the managed override. Dispose deletes an owned native object
 * and removes the pointer from every dictionary before clearing it.
 */
using System;
using System.Runtime.InteropServices;
using System.Reflection;
using System.Collections.Generic;
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
public class ITCPCommunicatorProxy : ICommunicatorProxy {
  /// <summary>
  /// Handle of the native object this wrapper points at. It is zero after Dispose and is the key
  /// used in every listener dictionary.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// Weak handle to this instance, stored as the value in the listener dictionaries so those static
  /// entries do not keep the object alive on their own.
  /// </summary>
  private GCHandle swigThisHandle;

  /// <summary>
  /// Callback signature used by native code. The first argument is the native object pointer that
  /// selects the managed instance; the remaining arguments mirror the managed method's parameters.
  /// </summary>
  public delegate bool SwigDelegateITCPCommunicatorProxy_0(IntPtr intPtr);

  public delegate bool SwigDelegateITCPCommunicatorProxy_1(IntPtr intPtr);

  public delegate bool SwigDelegateITCPCommunicatorProxy_2(IntPtr intPtr);

  public delegate void SwigDelegateITCPCommunicatorProxy_3(IntPtr intPtr, IntPtr listener);

  public delegate void SwigDelegateITCPCommunicatorProxy_4(IntPtr intPtr, IntPtr listener);

  public delegate int SwigDelegateITCPCommunicatorProxy_5(IntPtr intPtr);

  /// <summary>
  /// Byte payloads arrive as a bundle of a native pointer and a size, which the dispatcher copies
  /// into a managed array.
  /// </summary>
  public delegate void SwigDelegateITCPCommunicatorProxy_6(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle message);

  public delegate void SwigDelegateITCPCommunicatorProxy_7(IntPtr intPtr, IntPtr listener);

  public delegate void SwigDelegateITCPCommunicatorProxy_8(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle receivedMessage);

  public delegate bool SwigDelegateITCPCommunicatorProxy_9(IntPtr intPtr, string ipAddress, int port);

  /// <summary>
  /// The delegates are held in static fields for the life of the class, so the delegates passed to
  /// native code stay reachable and are not collected while native code may still call them.
  /// </summary>
  private static SwigDelegateITCPCommunicatorProxy_0 swigDelegate0;
  private static SwigDelegateITCPCommunicatorProxy_1 swigDelegate1;
  private static SwigDelegateITCPCommunicatorProxy_2 swigDelegate2;
  private static SwigDelegateITCPCommunicatorProxy_3 swigDelegate3;
  private static SwigDelegateITCPCommunicatorProxy_4 swigDelegate4;
  private static SwigDelegateITCPCommunicatorProxy_5 swigDelegate5;
  private static SwigDelegateITCPCommunicatorProxy_6 swigDelegate6;
  private static SwigDelegateITCPCommunicatorProxy_7 swigDelegate7;
  private static SwigDelegateITCPCommunicatorProxy_8 swigDelegate8;
  private static SwigDelegateITCPCommunicatorProxy_9 swigDelegate9;

  /// <summary>
  /// Each _types array lists the exact parameter types a subclass method must have to count as an
  /// override of the matching callback; an empty array means no parameters.
  /// </summary>
  private static readonly Type[] SwigDelegateITCPCommunicatorProxy_0_types = new Type[] {  };
  /// <summary>
  /// Each _listeners dictionary is static and shared by all instances. It maps a native object
  /// pointer to the weak handle of its managed wrapper and holds an entry only for instances whose
  /// type overrides that one method. Each dictionary is locked separately.
  /// </summary>
  private static readonly Dictionary<IntPtr, GCHandle> SwigDelegateITCPCommunicatorProxy_0_listeners = new Dictionary<IntPtr, GCHandle>();

  private static readonly Type[] SwigDelegateITCPCommunicatorProxy_1_types = new Type[] {  };
  private static readonly Dictionary<IntPtr, GCHandle> SwigDelegateITCPCommunicatorProxy_1_listeners = new Dictionary<IntPtr, GCHandle>();

  private static readonly Type[] SwigDelegateITCPCommunicatorProxy_2_types = new Type[] {  };
  private static readonly Dictionary<IntPtr, GCHandle> SwigDelegateITCPCommunicatorProxy_2_listeners = new Dictionary<IntPtr, GCHandle>();

  private static readonly Type[] SwigDelegateITCPCommunicatorProxy_3_types = new Type[] { typeof(IConnectionStateChangedListenerProxy) };
  private static readonly Dictionary<IntPtr, GCHandle> SwigDelegateITCPCommunicatorProxy_3_listeners = new Dictionary<IntPtr, GCHandle>();

  private static readonly Type[] SwigDelegateITCPCommunicatorProxy_4_types = new Type[] { typeof(IConnectionStateChangedListenerProxy) };
  private static readonly Dictionary<IntPtr, GCHandle> SwigDelegateITCPCommunicatorProxy_4_listeners = new Dictionary<IntPtr, GCHandle>();

  private static readonly Type[] SwigDelegateITCPCommunicatorProxy_5_types = new Type[] {  };
  private static readonly Dictionary<IntPtr, GCHandle> SwigDelegateITCPCommunicatorProxy_5_listeners = new Dictionary<IntPtr, GCHandle>();

  private static readonly Type[] SwigDelegateITCPCommunicatorProxy_6_types = new Type[] { typeof(byte[]) };
  private static readonly Dictionary<IntPtr, GCHandle> SwigDelegateITCPCommunicatorProxy_6_listeners = new Dictionary<IntPtr, GCHandle>();

  private static readonly Type[] SwigDelegateITCPCommunicatorProxy_7_types = new Type[] { typeof(IMessageReceivedListenerProxy) };
  private static readonly Dictionary<IntPtr, GCHandle> SwigDelegateITCPCommunicatorProxy_7_listeners = new Dictionary<IntPtr, GCHandle>();

  private static readonly Type[] SwigDelegateITCPCommunicatorProxy_8_types = new Type[] { typeof(byte[]) };
  private static readonly Dictionary<IntPtr, GCHandle> SwigDelegateITCPCommunicatorProxy_8_listeners = new Dictionary<IntPtr, GCHandle>();

  private static readonly Type[] SwigDelegateITCPCommunicatorProxy_9_types = new Type[] { typeof(string), typeof(int) };
  private static readonly Dictionary<IntPtr, GCHandle> SwigDelegateITCPCommunicatorProxy_9_listeners = new Dictionary<IntPtr, GCHandle>();

  /// <summary>
  /// Passes the upcast pointer to the base wrapper but keeps the original pointer here. This
  /// constructor registers no callbacks, so a subclass instance created this way gets no calls
  /// routed from native code.
  /// </summary>
  public ITCPCommunicatorProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.ITCPCommunicatorProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Returns a zero handle for null, so native calls receive a null pointer instead of a
  /// dereference failing here.
  /// </summary>
  public static HandleRef getCPtr(ITCPCommunicatorProxy obj) {
    return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
  }
  
  /// <summary>
  /// The finalizer falls back to Dispose when the caller never disposed explicitly.
  /// </summary>
  ~ITCPCommunicatorProxy() {
    Dispose();
  }

  /// <summary>
  /// Runs under a lock on this instance. A repeated call finds a zero handle and only reaches
  /// SuppressFinalize and base.Dispose.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Ownership is cleared before the native delete, so a second pass cannot delete the same
          // native object again.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ITCPCommunicatorProxy(swigCPtr);
          // Must run before the handle is zeroed below, because removal uses swigCPtr.Handle as
          // the dictionary key; with a zero handle the entries would stay behind.
          SwigDirectorRelease();
        }
        // The handle is cleared even when this wrapper did not own the native object, so the
        // wrapper no longer refers to it either way.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Equality is by native pointer: two wrappers around the same native object are equal, and any
  /// object not of this type is unequal.
  /// </summary>
  public override bool Equals(object obj) {
    bool equality = false;
    if (obj is ITCPCommunicatorProxy)
      equality = (((ITCPCommunicatorProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    return equality;
  }

  /// <summary>
  /// Truncates the pointer to 32 bits; for example, 0x100000010 hashes to 16. Equal wrappers share
  /// a pointer and therefore a hash.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual bool setTarget(string ipAddress, int port) {
    bool ret = BrimetoBrasatecCommonPINVOKE.ITCPCommunicatorProxy_setTarget(swigCPtr, ipAddress, port);
    // A native failure is recorded as a pending exception during the call and rethrown here, after
    // the native call has returned.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Creates a native object owned by this wrapper, rethrows any failure from that creation, then
  /// registers overrides. Connecting last means swigCPtr already holds the native pointer when it
  /// is used as the dictionary key.
  /// </summary>
  public ITCPCommunicatorProxy() : this(BrimetoBrasatecCommonPINVOKE.new_ITCPCommunicatorProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    // The handle is weak, so Target becomes null once the instance is collected. The same handle
    // is shared by every dictionary entry for this instance.
    this.swigThisHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // Each check adds an entry only when the runtime type overrides that method. Dictionary.Add
    // throws if the same pointer is already registered for that method.
    if (SwigDerivedClassHasMethod("connect", SwigDelegateITCPCommunicatorProxy_0_types)) {
      lock (SwigDelegateITCPCommunicatorProxy_0_listeners) {
        SwigDelegateITCPCommunicatorProxy_0_listeners.Add(swigCPtr.Handle, swigThisHandle);
      }
    }
    if (SwigDerivedClassHasMethod("cancelConnect", SwigDelegateITCPCommunicatorProxy_1_types)) {
      lock (SwigDelegateITCPCommunicatorProxy_1_listeners) {
        SwigDelegateITCPCommunicatorProxy_1_listeners.Add(swigCPtr.Handle, swigThisHandle);
      }
    }
    if (SwigDerivedClassHasMethod("disconnect", SwigDelegateITCPCommunicatorProxy_2_types)) {
      lock (SwigDelegateITCPCommunicatorProxy_2_listeners) {
        SwigDelegateITCPCommunicatorProxy_2_listeners.Add(swigCPtr.Handle, swigThisHandle);
      }
    }
    if (SwigDerivedClassHasMethod("addConnectionStateChangedListener", SwigDelegateITCPCommunicatorProxy_3_types)) {
      lock (SwigDelegateITCPCommunicatorProxy_3_listeners) {
        SwigDelegateITCPCommunicatorProxy_3_listeners.Add(swigCPtr.Handle, swigThisHandle);
      }
    }
    if (SwigDerivedClassHasMethod("removeConnectionStateChangedListener", SwigDelegateITCPCommunicatorProxy_4_types)) {
      lock (SwigDelegateITCPCommunicatorProxy_4_listeners) {
        SwigDelegateITCPCommunicatorProxy_4_listeners.Add(swigCPtr.Handle, swigThisHandle);
      }
    }
    if (SwigDerivedClassHasMethod("getConnectionState", SwigDelegateITCPCommunicatorProxy_5_types)) {
      lock (SwigDelegateITCPCommunicatorProxy_5_listeners) {
        SwigDelegateITCPCommunicatorProxy_5_listeners.Add(swigCPtr.Handle, swigThisHandle);
      }
    }
    if (SwigDerivedClassHasMethod("pushMessage", SwigDelegateITCPCommunicatorProxy_6_types)) {
      lock (SwigDelegateITCPCommunicatorProxy_6_listeners) {
        SwigDelegateITCPCommunicatorProxy_6_listeners.Add(swigCPtr.Handle, swigThisHandle);
      }
    }
    if (SwigDerivedClassHasMethod("setMessageReceivedListener", SwigDelegateITCPCommunicatorProxy_7_types)) {
      lock (SwigDelegateITCPCommunicatorProxy_7_listeners) {
        SwigDelegateITCPCommunicatorProxy_7_listeners.Add(swigCPtr.Handle, swigThisHandle);
      }
    }
    if (SwigDerivedClassHasMethod("onNewMessageReceived", SwigDelegateITCPCommunicatorProxy_8_types)) {
      lock (SwigDelegateITCPCommunicatorProxy_8_listeners) {
        SwigDelegateITCPCommunicatorProxy_8_listeners.Add(swigCPtr.Handle, swigThisHandle);
      }
    }
    if (SwigDerivedClassHasMethod("setTarget", SwigDelegateITCPCommunicatorProxy_9_types)) {
      lock (SwigDelegateITCPCommunicatorProxy_9_listeners) {
        SwigDelegateITCPCommunicatorProxy_9_listeners.Add(swigCPtr.Handle, swigThisHandle);
      }
    }
    // All ten delegates are passed, whichever overrides were found.
    BrimetoBrasatecCommonPINVOKE.ITCPCommunicatorProxy_director_connect(swigCPtr, swigDelegate0, swigDelegate1, swigDelegate2, swigDelegate3, swigDelegate4, swigDelegate5, swigDelegate6, swigDelegate7, swigDelegate8, swigDelegate9);
  }

  /// <summary>
  /// Removes this instance's pointer from all ten dictionaries. Remove does nothing for a method
  /// that was never registered, so no per-method check is needed.
  /// </summary>
  private void SwigDirectorRelease() {
    lock (SwigDelegateITCPCommunicatorProxy_0_listeners) {
      SwigDelegateITCPCommunicatorProxy_0_listeners.Remove(swigCPtr.Handle);
    }
    lock (SwigDelegateITCPCommunicatorProxy_1_listeners) {
      SwigDelegateITCPCommunicatorProxy_1_listeners.Remove(swigCPtr.Handle);
    }
    lock (SwigDelegateITCPCommunicatorProxy_2_listeners) {
      SwigDelegateITCPCommunicatorProxy_2_listeners.Remove(swigCPtr.Handle);
    }
    lock (SwigDelegateITCPCommunicatorProxy_3_listeners) {
      SwigDelegateITCPCommunicatorProxy_3_listeners.Remove(swigCPtr.Handle);
    }
    lock (SwigDelegateITCPCommunicatorProxy_4_listeners) {
      SwigDelegateITCPCommunicatorProxy_4_listeners.Remove(swigCPtr.Handle);
    }
    lock (SwigDelegateITCPCommunicatorProxy_5_listeners) {
      SwigDelegateITCPCommunicatorProxy_5_listeners.Remove(swigCPtr.Handle);
    }
    lock (SwigDelegateITCPCommunicatorProxy_6_listeners) {
      SwigDelegateITCPCommunicatorProxy_6_listeners.Remove(swigCPtr.Handle);
    }
    lock (SwigDelegateITCPCommunicatorProxy_7_listeners) {
      SwigDelegateITCPCommunicatorProxy_7_listeners.Remove(swigCPtr.Handle);
    }
    lock (SwigDelegateITCPCommunicatorProxy_8_listeners) {
      SwigDelegateITCPCommunicatorProxy_8_listeners.Remove(swigCPtr.Handle);
    }
    lock (SwigDelegateITCPCommunicatorProxy_9_listeners) {
      SwigDelegateITCPCommunicatorProxy_9_listeners.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Searches the public and non-public instance methods of the runtime type for one with the given
  /// name whose parameter types match methodTypes exactly, position by position. The first such
  /// method wins, and its return type is not checked.
  /// </summary>
  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    MethodInfo methodInfo = null;

    foreach (MethodInfo mi in this.GetType().GetMethods(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic)) {
      if (mi.Name == methodName) {
        ParameterInfo[] parameters = mi.GetParameters();
        // A candidate with a different parameter count is skipped, so an overload with extra
        // parameters never matches.
        if (parameters != null && parameters.Length == methodTypes.Length) {
          bool found = true;
          for (int i = 0; i < parameters.Length; i++) {
            // Types are compared with !=, so a parameter whose type derives from, or is a base of,
            // the listed type does not match.
            if (parameters[i].ParameterType != methodTypes[i]) {
              found = false;
              break;
            }
          }
          if (found) {
            methodInfo = mi;
            break;
          }
        }
      }
    }
    if (methodInfo == null)
      return false;
    // Only a match declared on a subclass counts; a matching method declared on this class or a
    // base type returns false.
    return methodInfo.DeclaringType.IsSubclassOf(typeof(ITCPCommunicatorProxy));
  }

  /// <summary>
  /// Native dispatcher: takes the native pointer, finds the registered wrapper under the
  /// dictionary's lock and calls its override. The indexer throws KeyNotFoundException for a
  /// pointer with no entry, and Target is null once the weak handle's object has been collected.
  /// </summary>
  private static bool SwigDirectorMethodConnect(IntPtr intPtr) {
    lock (SwigDelegateITCPCommunicatorProxy_0_listeners) {
      GCHandle gCHandle = SwigDelegateITCPCommunicatorProxy_0_listeners[intPtr];
      // The override runs while the shared dictionary lock is held, so calls into the same method
      // for other instances wait until it returns.
      return ((ITCPCommunicatorProxy) gCHandle.Target).connect();
    }
  }

  private static bool SwigDirectorMethodCancelConnect(IntPtr intPtr) {
    lock (SwigDelegateITCPCommunicatorProxy_1_listeners) {
      GCHandle gCHandle = SwigDelegateITCPCommunicatorProxy_1_listeners[intPtr];
      return ((ITCPCommunicatorProxy) gCHandle.Target).cancelConnect();
    }
  }

  private static bool SwigDirectorMethodDisconnect(IntPtr intPtr) {
    lock (SwigDelegateITCPCommunicatorProxy_2_listeners) {
      GCHandle gCHandle = SwigDelegateITCPCommunicatorProxy_2_listeners[intPtr];
      return ((ITCPCommunicatorProxy) gCHandle.Target).disconnect();
    }
  }

  private static void SwigDirectorMethodAddConnectionStateChangedListener(IntPtr intPtr, IntPtr listener) {
    lock (SwigDelegateITCPCommunicatorProxy_3_listeners) {
      // Builds a fresh wrapper around the native listener pointer on every call, passing false as
      // the ownership flag.
      GCHandle gCHandle = SwigDelegateITCPCommunicatorProxy_3_listeners[intPtr];
      ((ITCPCommunicatorProxy) gCHandle.Target).addConnectionStateChangedListener(new IConnectionStateChangedListenerProxy(listener, false));
    }
  }

  private static void SwigDirectorMethodRemoveConnectionStateChangedListener(IntPtr intPtr, IntPtr listener) {
    lock (SwigDelegateITCPCommunicatorProxy_4_listeners) {
      GCHandle gCHandle = SwigDelegateITCPCommunicatorProxy_4_listeners[intPtr];
      ((ITCPCommunicatorProxy) gCHandle.Target).removeConnectionStateChangedListener(new IConnectionStateChangedListenerProxy(listener, false));
    }
  }

  private static int SwigDirectorMethodGetConnectionState(IntPtr intPtr) {
    lock (SwigDelegateITCPCommunicatorProxy_5_listeners) {
      GCHandle gCHandle = SwigDelegateITCPCommunicatorProxy_5_listeners[intPtr];
      // The override's result is converted to int, the return type declared by delegate 5.
      return (int) ((ITCPCommunicatorProxy) gCHandle.Target).getConnectionState();
    }
  }

  private static void SwigDirectorMethodPushMessage(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle _message) {
    lock (SwigDelegateITCPCommunicatorProxy_6_listeners) {
      GCHandle gCHandle = SwigDelegateITCPCommunicatorProxy_6_listeners[intPtr];
      // Copies _size bytes from the native buffer into a new managed array before calling the
      // override, so the override receives its own copy. A size of 4 gives a 4-byte array filled
      // from _array; a size of 0 gives an empty array.
      byte[] message = new byte[(int)_message._size];
      System.Runtime.InteropServices.Marshal.Copy(_message._array, message, 0, (int)_message._size);
      ((ITCPCommunicatorProxy) gCHandle.Target).pushMessage(message);
    }
  }

  private static void SwigDirectorMethodSetMessageReceivedListener(IntPtr intPtr, IntPtr listener) {
    lock (SwigDelegateITCPCommunicatorProxy_7_listeners) {
      // Same wrapping as the connection-state listener callbacks: a new wrapper with ownership
      // false on every call.
      GCHandle gCHandle = SwigDelegateITCPCommunicatorProxy_7_listeners[intPtr];
      ((ITCPCommunicatorProxy) gCHandle.Target).setMessageReceivedListener(new IMessageReceivedListenerProxy(listener, false));
    }
  }

  private static void SwigDirectorMethodOnNewMessageReceived(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle _receivedMessage) {
    lock (SwigDelegateITCPCommunicatorProxy_8_listeners) {
      // Same copy as the push callback: the received bytes are copied into a new array of _size
      // bytes before the override runs.
      GCHandle gCHandle = SwigDelegateITCPCommunicatorProxy_8_listeners[intPtr];
      byte[] receivedMessage = new byte[(int)_receivedMessage._size];
      System.Runtime.InteropServices.Marshal.Copy(_receivedMessage._array, receivedMessage, 0, (int)_receivedMessage._size);
      ((ITCPCommunicatorProxy) gCHandle.Target).onNewMessageReceived(receivedMessage);
    }
  }

  /// <summary>
  /// Reached from native code for setTarget. It is registered only when a subclass overrides
  /// setTarget(string, int) with exactly those parameter types.
  /// </summary>
  private static bool SwigDirectorMethodSetTarget(IntPtr intPtr, string ipAddress, int port) {
    lock (SwigDelegateITCPCommunicatorProxy_9_listeners) {
      GCHandle gCHandle = SwigDelegateITCPCommunicatorProxy_9_listeners[intPtr];
      return ((ITCPCommunicatorProxy) gCHandle.Target).setTarget(ipAddress, port);
    }
  }

  /// <summary>
  /// Builds the ten delegates once, before any instance exists, so SwigDirectorConnect passes the
  /// same delegate objects for every instance.
  /// </summary>
  static ITCPCommunicatorProxy() {
    swigDelegate0 = new SwigDelegateITCPCommunicatorProxy_0(SwigDirectorMethodConnect);
    swigDelegate1 = new SwigDelegateITCPCommunicatorProxy_1(SwigDirectorMethodCancelConnect);
    swigDelegate2 = new SwigDelegateITCPCommunicatorProxy_2(SwigDirectorMethodDisconnect);
    swigDelegate3 = new SwigDelegateITCPCommunicatorProxy_3(SwigDirectorMethodAddConnectionStateChangedListener);
    swigDelegate4 = new SwigDelegateITCPCommunicatorProxy_4(SwigDirectorMethodRemoveConnectionStateChangedListener);
    swigDelegate5 = new SwigDelegateITCPCommunicatorProxy_5(SwigDirectorMethodGetConnectionState);
    swigDelegate6 = new SwigDelegateITCPCommunicatorProxy_6(SwigDirectorMethodPushMessage);
    swigDelegate7 = new SwigDelegateITCPCommunicatorProxy_7(SwigDirectorMethodSetMessageReceivedListener);
    swigDelegate8 = new SwigDelegateITCPCommunicatorProxy_8(SwigDirectorMethodOnNewMessageReceived);
    swigDelegate9 = new SwigDelegateITCPCommunicatorProxy_9(SwigDirectorMethodSetTarget);
  }

}
}
