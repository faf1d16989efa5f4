/*
 * Wraps a native communicator object for .NET and lets .NET subclasses stand in for it. Calls such
 * as connect or pushMessage go through BrimetoBrasatecCommonPINVOKE to the native object, then
 * rethrow any exception the native side left pending. When a subclass is built with the
 * parameterless constructor, SwigDirectorConnect hands nine static delegates to native code. It
 * also records the instance, keyed by native pointer, in a per-method table for each method the
 * subclass overrides. Native code then calls back through those delegates, which look up the
 * instance and invoke its override; Dispose deletes an owned native object and clears all nine
 * tables.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public partial class ICommunicatorProxy : IDisposable {
  /// <summary>
  /// Native pointer paired with this wrapper so the wrapper stays reachable during a P/Invoke call;
  /// replaced by a zero handle once disposed.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when Dispose must delete the native object; Dispose clears it before deleting, so a
  /// second Dispose does not delete again.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle to this instance stored in the per-method tables, so the tables alone do not keep
  /// the wrapper alive.
  /// </summary>
  private GCHandle gch;

  /// <summary>
  /// Held in static fields so the delegates are not collected while native code may still call the
  /// function pointers made from them.
  /// </summary>
  private static ConnectCallback swigDelegate0 = new ConnectCallback(SwigDirectorconnect);
  private static CancelConnectCallback swigDelegate1 = new CancelConnectCallback(SwigDirectorcancelConnect);
  private static DisconnectCallback swigDelegate2 = new DisconnectCallback(SwigDirectordisconnect);
  private static AddConnectionStateChangedListenerCallback swigDelegate3 = new AddConnectionStateChangedListenerCallback(SwigDirectoraddConnectionStateChangedListener);
  private static RemoveConnectionStateChangedListenerCallback swigDelegate4 = new RemoveConnectionStateChangedListenerCallback(SwigDirectorremoveConnectionStateChangedListener);
  private static GetConnectionStateCallback swigDelegate5 = new GetConnectionStateCallback(SwigDirectorgetConnectionState);
  private static PushMessageCallback swigDelegate6 = new PushMessageCallback(SwigDirectorpushMessage);
  private static SetMessageReceivedListenerCallback swigDelegate7 = new SetMessageReceivedListenerCallback(SwigDirectorsetMessageReceivedListener);
  private static OnNewMessageReceivedCallback swigDelegate8 = new OnNewMessageReceivedCallback(SwigDirectoronNewMessageReceived);

  /// <summary>
  /// Each swigMethodTypesN lists the exact parameter types of method N for the override check, and
  /// each swigInstancesN maps a native pointer to the instance whose override of method N its
  /// callback invokes.
  /// </summary>
  private static Type[] swigMethodTypes0 = new Type[] { };
  private static Dictionary<IntPtr, GCHandle> swigInstances0 = new Dictionary<IntPtr, GCHandle>();
  private static Type[] swigMethodTypes1 = new Type[] { };
  private static Dictionary<IntPtr, GCHandle> swigInstances1 = new Dictionary<IntPtr, GCHandle>();
  private static Type[] swigMethodTypes2 = new Type[] { };
  private static Dictionary<IntPtr, GCHandle> swigInstances2 = new Dictionary<IntPtr, GCHandle>();
  private static Type[] swigMethodTypes3 = new Type[] { typeof(IConnectionStateChangedListenerProxy) };
  private static Dictionary<IntPtr, GCHandle> swigInstances3 = new Dictionary<IntPtr, GCHandle>();
  private static Type[] swigMethodTypes4 = new Type[] { typeof(IConnectionStateChangedListenerProxy) };
  private static Dictionary<IntPtr, GCHandle> swigInstances4 = new Dictionary<IntPtr, GCHandle>();
  private static Type[] swigMethodTypes5 = new Type[] { };
  private static Dictionary<IntPtr, GCHandle> swigInstances5 = new Dictionary<IntPtr, GCHandle>();
  private static Type[] swigMethodTypes6 = new Type[] { typeof(byte[]) };
  private static Dictionary<IntPtr, GCHandle> swigInstances6 = new Dictionary<IntPtr, GCHandle>();
  private static Type[] swigMethodTypes7 = new Type[] { typeof(IMessageReceivedListenerProxy) };
  private static Dictionary<IntPtr, GCHandle> swigInstances7 = new Dictionary<IntPtr, GCHandle>();
  private static Type[] swigMethodTypes8 = new Type[] { typeof(byte[]) };
  private static Dictionary<IntPtr, GCHandle> swigInstances8 = new Dictionary<IntPtr, GCHandle>();

  /// <summary>
  /// Wraps an existing native pointer without registering any callbacks; cMemoryOwn decides whether
  /// Dispose deletes the native object.
  /// </summary>
  public ICommunicatorProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICommunicatorProxy obj) {
    // A null wrapper becomes a zero handle, so native code receives a null pointer rather than the
    // call failing here.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Finalizer path: an owned native object not disposed explicitly is deleted when the wrapper is
  /// collected.
  /// </summary>
  ~ICommunicatorProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // Locking on the instance serialises an explicit Dispose with the finalizer or another thread.
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ICommunicatorProxy(swigCPtr);
          // Must run before the handle is zeroed below, because the table entries are keyed by the
          // current pointer.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Suppresses the finalizer once cleanup has run, so the finalizer does not repeat it.
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality is by native pointer: two wrappers around one native object are equal, and so are any
  /// two disposed wrappers, since both handles are zero.
  /// </summary>
  public override bool Equals(object obj) {
    bool equals = false;
    if (obj is ICommunicatorProxy)
      equals = (((ICommunicatorProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equals;
  }

  public override int GetHashCode() {
    // In the default unchecked context the cast keeps the low 32 bits, so a pointer of
    // 0x1_0000_0010 hashes to 16, the same as a pointer of 0x10.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual bool connect() {
    // Any exception native code recorded during the call is rethrown here instead of the result
    // being returned; every forwarding method below follows this pattern.
    bool ret = BrimetoBrasatecCommonPINVOKE.ICommunicatorProxy_connect(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool cancelConnect() {
    bool ret = BrimetoBrasatecCommonPINVOKE.ICommunicatorProxy_cancelConnect(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool disconnect() {
    bool ret = BrimetoBrasatecCommonPINVOKE.ICommunicatorProxy_disconnect(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void addConnectionStateChangedListener(IConnectionStateChangedListenerProxy listener) {
    // A null listener is passed to native code as a zero pointer.
    BrimetoBrasatecCommonPINVOKE.ICommunicatorProxy_addConnectionStateChangedListener(swigCPtr, IConnectionStateChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void removeConnectionStateChangedListener(IConnectionStateChangedListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.ICommunicatorProxy_removeConnectionStateChangedListener(swigCPtr, IConnectionStateChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual ConnectionStateProxy getConnectionState() {
    // Native code returns the state as an integer, which is cast to the enum without a range
    // check.
    ConnectionStateProxy ret = (ConnectionStateProxy)BrimetoBrasatecCommonPINVOKE.ICommunicatorProxy_getConnectionState(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setMessageReceivedListener(IMessageReceivedListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.ICommunicatorProxy_setMessageReceivedListener(swigCPtr, IMessageReceivedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void onNewMessageReceived(byte[] receivedMessage) {
    // The array goes to native code with its length; a null array throws NullReferenceException
    // here before any native call.
    BrimetoBrasatecCommonPINVOKE.ICommunicatorProxy_onNewMessageReceived(swigCPtr, receivedMessage, receivedMessage.Length);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void pushMessage(byte[] message) {
    BrimetoBrasatecCommonPINVOKE.ICommunicatorProxy_pushMessage(swigCPtr, message, message.Length);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Creates a new native object that this wrapper owns. The pending-exception check runs before
  /// callbacks are registered, so a failed creation registers nothing.
  /// </summary>
  public ICommunicatorProxy() : this(BrimetoBrasatecCommonPINVOKE.new_ICommunicatorProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    // One weak handle is shared by every table this instance is added to.
    gch = GCHandle.Alloc(this, GCHandleType.Weak);
    // Each check registers only methods a subclass overrides, so a plain ICommunicatorProxy gets
    // no entries. Dictionary.Add throws ArgumentException if the pointer is already present.
    if (SwigDerivedClassHasMethod("connect", swigMethodTypes0))
      lock(swigInstances0) { swigInstances0.Add(swigCPtr.Handle, gch); }
    if (SwigDerivedClassHasMethod("cancelConnect", swigMethodTypes1))
      lock(swigInstances1) { swigInstances1.Add(swigCPtr.Handle, gch); }
    if (SwigDerivedClassHasMethod("disconnect", swigMethodTypes2))
      lock(swigInstances2) { swigInstances2.Add(swigCPtr.Handle, gch); }
    if (SwigDerivedClassHasMethod("addConnectionStateChangedListener", swigMethodTypes3))
      lock(swigInstances3) { swigInstances3.Add(swigCPtr.Handle, gch); }
    if (SwigDerivedClassHasMethod("removeConnectionStateChangedListener", swigMethodTypes4))
      lock(swigInstances4) { swigInstances4.Add(swigCPtr.Handle, gch); }
    if (SwigDerivedClassHasMethod("getConnectionState", swigMethodTypes5))
      lock(swigInstances5) { swigInstances5.Add(swigCPtr.Handle, gch); }
    if (SwigDerivedClassHasMethod("pushMessage", swigMethodTypes6))
      lock(swigInstances6) { swigInstances6.Add(swigCPtr.Handle, gch); }
    if (SwigDerivedClassHasMethod("setMessageReceivedListener", swigMethodTypes7))
      lock(swigInstances7) { swigInstances7.Add(swigCPtr.Handle, gch); }
    if (SwigDerivedClassHasMethod("onNewMessageReceived", swigMethodTypes8))
      lock(swigInstances8) { swigInstances8.Add(swigCPtr.Handle, gch); }
    // Gives native code all nine delegates, including those for methods that were not registered.
    BrimetoBrasatecCommonPINVOKE.ICommunicatorProxy_director_connect(swigCPtr, swigDelegate0, swigDelegate1, swigDelegate2, swigDelegate3, swigDelegate4, swigDelegate5, swigDelegate6, swigDelegate7, swigDelegate8);
  }

  private void SwigDirectorDisconnect() {
      lock(swigInstances0) { swigInstances0.Remove(swigCPtr.Handle); }
      lock(swigInstances1) { swigInstances1.Remove(swigCPtr.Handle); }
      lock(swigInstances2) { swigInstances2.Remove(swigCPtr.Handle); }
      lock(swigInstances3) { swigInstances3.Remove(swigCPtr.Handle); }
      lock(swigInstances4) { swigInstances4.Remove(swigCPtr.Handle); }
      lock(swigInstances5) { swigInstances5.Remove(swigCPtr.Handle); }
      lock(swigInstances6) { swigInstances6.Remove(swigCPtr.Handle); }
      lock(swigInstances7) { swigInstances7.Remove(swigCPtr.Handle); }
      lock(swigInstances8) { swigInstances8.Remove(swigCPtr.Handle); }
  }

  protected bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    // Searches public and non-public instance methods of the runtime type, inherited ones
    // included.
    System.Reflection.MethodInfo[] methods = this.GetType().GetMethods(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
    System.Reflection.MethodInfo methodInfo = null;
    foreach (System.Reflection.MethodInfo method in methods) {
      if (method.Name != methodName)
        continue;
      System.Reflection.ParameterInfo[] parameters = method.GetParameters();
      if (parameters == null || parameters.Length != methodTypes.Length)
        continue;
      bool matches = true;
      for (int i = 0; i < parameters.Length; i++) {
        if (parameters[i].ParameterType != methodTypes[i]) {
          matches = false;
          break;
        }
      }
      // The first method with this name and exact parameter types is taken.
      if (matches) {
        methodInfo = method;
        break;
      }
    }
    // Only methods declared on a subclass of the class that introduces them count as overrides, so
    // the base wrappers here and in ISerialCommunicatorProxy do not. The exact parameter types must
    // match, so an overload with different parameters is not registered.
    return (methodInfo != null) && methodInfo.DeclaringType.IsSubclassOf(methodInfo.GetBaseDefinition().DeclaringType);
  }

  private static bool SwigDirectorconnect(IntPtr intPtr) {
    bool ret;
    lock(swigInstances0) {
      // The indexer throws KeyNotFoundException if this pointer has no entry, as after Dispose or
      // when the runtime type does not override the method. The lock stays held during the
      // override, so calls of this method on other instances wait.
      GCHandle handle = swigInstances0[intPtr];
      ret = ((ICommunicatorProxy)handle.Target).connect();
    }
    return ret;
  }

  private static bool SwigDirectorcancelConnect(IntPtr intPtr) {
    bool ret;
    lock(swigInstances1) {
      GCHandle handle = swigInstances1[intPtr];
      ret = ((ICommunicatorProxy)handle.Target).cancelConnect();
    }
    return ret;
  }

  private static bool SwigDirectordisconnect(IntPtr intPtr) {
    bool ret;
    lock(swigInstances2) {
      GCHandle handle = swigInstances2[intPtr];
      ret = ((ICommunicatorProxy)handle.Target).disconnect();
    }
    return ret;
  }

  private static void SwigDirectoraddConnectionStateChangedListener(IntPtr intPtr, IntPtr listener) {
    lock(swigInstances3) {
      // The listener proxy is built with cMemoryOwn false, so the callee gets a wrapper over
      // native code's listener that does not own it.
      GCHandle handle = swigInstances3[intPtr];
      ((ICommunicatorProxy)handle.Target).addConnectionStateChangedListener(new IConnectionStateChangedListenerProxy(listener, false));
    }
  }

  private static void SwigDirectorremoveConnectionStateChangedListener(IntPtr intPtr, IntPtr listener) {
    lock(swigInstances4) {
      GCHandle handle = swigInstances4[intPtr];
      ((ICommunicatorProxy)handle.Target).removeConnectionStateChangedListener(new IConnectionStateChangedListenerProxy(listener, false));
    }
  }

  private static int SwigDirectorgetConnectionState(IntPtr intPtr) {
    int ret;
    lock(swigInstances5) {
      GCHandle handle = swigInstances5[intPtr];
      // The enum goes back to native code as its integer value.
      ret = (int)((ICommunicatorProxy)handle.Target).getConnectionState();
    }
    return ret;
  }

  private static void SwigDirectorpushMessage(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle message) {
    lock(swigInstances6) {
      GCHandle handle = swigInstances6[intPtr];
      // Copies the native buffer into a managed array, so the override sees its own copy; with
      // _size 5, five bytes are copied from _array, and with _size 0 the array is empty.
      byte[] data = new byte[(int)message._size];
      Marshal.Copy(message._array, data, 0, (int)message._size);
      ((ICommunicatorProxy)handle.Target).pushMessage(data);
    }
  }

  private static void SwigDirectorsetMessageReceivedListener(IntPtr intPtr, IntPtr listener) {
    lock(swigInstances7) {
      GCHandle handle = swigInstances7[intPtr];
      ((ICommunicatorProxy)handle.Target).setMessageReceivedListener(new IMessageReceivedListenerProxy(listener, false));
    }
  }

  private static void SwigDirectoronNewMessageReceived(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle receivedMessage) {
    lock(swigInstances8) {
      // Same lookup and copy as the pushMessage callback, but using the table for
      // onNewMessageReceived.
      GCHandle handle = swigInstances8[intPtr];
      byte[] data = new byte[(int)receivedMessage._size];
      Marshal.Copy(receivedMessage._array, data, 0, (int)receivedMessage._size);
      ((ICommunicatorProxy)handle.Target).onNewMessageReceived(data);
    }
  }

  /// <summary>
  /// These signatures define what native code calls; the first argument is always the native
  /// pointer used as the table key.
  /// </summary>
  public delegate bool ConnectCallback(IntPtr intPtr);
  public delegate bool CancelConnectCallback(IntPtr intPtr);
  public delegate bool DisconnectCallback(IntPtr intPtr);
  public delegate void AddConnectionStateChangedListenerCallback(IntPtr intPtr, IntPtr listener);
  public delegate void RemoveConnectionStateChangedListenerCallback(IntPtr intPtr, IntPtr listener);
  public delegate int GetConnectionStateCallback(IntPtr intPtr);
  public delegate void PushMessageCallback(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle message);
  public delegate void SetMessageReceivedListenerCallback(IntPtr intPtr, IntPtr listener);
  public delegate void OnNewMessageReceivedCallback(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle receivedMessage);
}
}
