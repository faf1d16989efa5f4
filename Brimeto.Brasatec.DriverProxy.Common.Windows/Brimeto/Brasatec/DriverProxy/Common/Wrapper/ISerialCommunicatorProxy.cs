/*
 * Wraps a native serial communicator object so managed code can drive it, and lets native code
 * call back into managed overrides. Calls from C# to the serial settings go through
 * BrimetoBrasatecCommonPINVOKE with the stored native pointer, and any pending native exception is
 * rethrown right after. The parameterless constructor creates an owned native object and then runs
 * SwigDirectorConnect. That method records a weak handle to the wrapper in per-method static
 * tables, keyed by the native address, and hands sixteen static delegates to native code. Each
 * delegate looks up its table to find the wrapper and calls the matching virtual method. Dispose
 * deletes an owned native object, removes the table entries and then zeroes the pointer, in that
 * order.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public partial class ISerialCommunicatorProxy : ICommunicatorProxy {
  /// <summary>
  /// Holds the native pointer for this class as received, not the converted one given to the base.
  /// Every native call here passes it, and it becomes a zero handle once Dispose has run. HandleRef
  /// keeps this wrapper reachable for the duration of each platform call that takes it.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// One weak handle to this wrapper, stored as the value in every callback table this instance
  /// joins. Being weak, the tables alone do not keep the wrapper alive.
  /// </summary>
  private GCHandle swigDelegateISerialCommunicatorProxyGcHandle;

  /// <summary>
  /// The base receives the pointer returned by ISerialCommunicatorProxy_SWIGUpcast for cPtr, while
  /// this class keeps cPtr itself, so each layer holds the pointer value its own native calls
  /// expect. cMemoryOwn decides whether Dispose deletes the native object.
  /// </summary>
  public ISerialCommunicatorProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.ISerialCommunicatorProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ISerialCommunicatorProxy obj) {
    // A null wrapper maps to a zero handle, so passing null into a native call sends a null
    // pointer rather than throwing here.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Reaches Dispose for instances never disposed explicitly. After an explicit Dispose, the
  /// SuppressFinalize call there keeps this from running.
  /// </summary>
  ~ISerialCommunicatorProxy()  {
    Dispose();
  }

  public override void Dispose() {
    // Locking on the instance keeps two Dispose calls from interleaving the check, the delete and
    // the reset below.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Ownership is cleared before the native delete, so a repeated Dispose cannot delete the
        // same native object twice. Wrappers built with cMemoryOwn false only drop their pointer
        // and never delete.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ISerialCommunicatorProxy(swigCPtr);
          // Runs while swigCPtr still holds the native address, because every table removal keys
          // on swigCPtr.Handle. Zeroing the pointer first would leave the entries behind under the
          // old address.
          SwigDirectorDisconnect();
        }
        // A zero handle makes later Dispose calls skip this block, and Equals and GetHashCode then
        // work on zero.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // base.Dispose runs on every call, even when this class had nothing left to release.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ISerialCommunicatorProxy)
      equal = ((ISerialCommunicatorProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
    return equal;
  }
  
  public override int GetHashCode()
  {
    // In the default unchecked context the int cast keeps only the low 32 bits of the address,
    // which still agrees with Equals. For example, addresses 0x100000010 and 0x10 both hash to 16.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void setPort(int port) {
    var cPtr = swigCPtr;
    var port2 = port;
    BrimetoBrasatecCommonPINVOKE.ISerialCommunicatorProxy_setPort(cPtr, port2);
    // A native error raised during the call is recorded as a pending exception, and this check
    // rethrows it so the caller sees it immediately. Every native call in this class is followed
    // by the same check.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
      throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual int getPort() {
    // The value is returned only after the pending-exception check, so a failed native call throws
    // instead of returning a result.
    var ret = BrimetoBrasatecCommonPINVOKE.ISerialCommunicatorProxy_getPort(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
      throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setSerialParameter(int baudrate, int databit, int stopbit, char parity) {
    var cPtr = swigCPtr;
    var baudrate2 = baudrate;
    var databit2 = databit;
    var stopbit2 = stopbit;
    var parity2 = parity;
    // All four values go to native code unchanged, parity included as a char. This method checks
    // none of their ranges itself.
    BrimetoBrasatecCommonPINVOKE.ISerialCommunicatorProxy_setSerialParameter(cPtr, baudrate2, databit2, stopbit2, parity2);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
      throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void setBreak(bool on) {
    // The flag is passed straight through. true and false are the only inputs, and the setDTR and
    // setRTS methods below follow the same pattern.
    BrimetoBrasatecCommonPINVOKE.ISerialCommunicatorProxy_setBreak(swigCPtr, on);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
      throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void setDTR(bool on) {
    BrimetoBrasatecCommonPINVOKE.ISerialCommunicatorProxy_setDTR(swigCPtr, on);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
      throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void setRTS(bool on) {
    BrimetoBrasatecCommonPINVOKE.ISerialCommunicatorProxy_setRTS(swigCPtr, on);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
      throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void setEventReceivedListener(IEventReceivedListenerProxy listener) {
    // getCPtr turns a null listener into a zero pointer, so null reaches native code as a null
    // listener rather than failing here.
    BrimetoBrasatecCommonPINVOKE.ISerialCommunicatorProxy_setEventReceivedListener(swigCPtr, IEventReceivedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
      throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// These delegates live in static fields so they stay reachable for the program's lifetime,
  /// because native code keeps function pointers to them after director_connect. They are shared by
  /// every instance, and the native address passed as the first argument selects the wrapper.
  /// </summary>
  private static SwigDelegateISerialCommunicatorProxy_0 swigDelegate0 = new SwigDelegateISerialCommunicatorProxy_0(SwigDirectorMethodISerialCommunicatorProxy_connect);
  private static SwigDelegateISerialCommunicatorProxy_1 swigDelegate1 = new SwigDelegateISerialCommunicatorProxy_1(SwigDirectorMethodISerialCommunicatorProxy_cancelConnect);
  private static SwigDelegateISerialCommunicatorProxy_2 swigDelegate2 = new SwigDelegateISerialCommunicatorProxy_2(SwigDirectorMethodISerialCommunicatorProxy_disconnect);
  private static SwigDelegateISerialCommunicatorProxy_3 swigDelegate3 = new SwigDelegateISerialCommunicatorProxy_3(SwigDirectorMethodISerialCommunicatorProxy_addConnectionStateChangedListener);
  private static SwigDelegateISerialCommunicatorProxy_4 swigDelegate4 = new SwigDelegateISerialCommunicatorProxy_4(SwigDirectorMethodISerialCommunicatorProxy_removeConnectionStateChangedListener);
  private static SwigDelegateISerialCommunicatorProxy_5 swigDelegate5 = new SwigDelegateISerialCommunicatorProxy_5(SwigDirectorMethodISerialCommunicatorProxy_getConnectionState);
  private static SwigDelegateISerialCommunicatorProxy_6 swigDelegate6 = new SwigDelegateISerialCommunicatorProxy_6(SwigDirectorMethodISerialCommunicatorProxy_pushMessage);
  private static SwigDelegateISerialCommunicatorProxy_7 swigDelegate7 = new SwigDelegateISerialCommunicatorProxy_7(SwigDirectorMethodISerialCommunicatorProxy_setMessageReceivedListener);
  private static SwigDelegateISerialCommunicatorProxy_8 swigDelegate8 = new SwigDelegateISerialCommunicatorProxy_8(SwigDirectorMethodISerialCommunicatorProxy_onNewMessageReceived);
  private static SwigDelegateISerialCommunicatorProxy_9 swigDelegate9 = new SwigDelegateISerialCommunicatorProxy_9(SwigDirectorMethodISerialCommunicatorProxy_setPort);
  private static SwigDelegateISerialCommunicatorProxy_10 swigDelegate10 = new SwigDelegateISerialCommunicatorProxy_10(SwigDirectorMethodISerialCommunicatorProxy_getPort);
  private static SwigDelegateISerialCommunicatorProxy_11 swigDelegate11 = new SwigDelegateISerialCommunicatorProxy_11(SwigDirectorMethodISerialCommunicatorProxy_setSerialParameter);
  private static SwigDelegateISerialCommunicatorProxy_12 swigDelegate12 = new SwigDelegateISerialCommunicatorProxy_12(SwigDirectorMethodISerialCommunicatorProxy_setBreak);
  private static SwigDelegateISerialCommunicatorProxy_13 swigDelegate13 = new SwigDelegateISerialCommunicatorProxy_13(SwigDirectorMethodISerialCommunicatorProxy_setDTR);
  private static SwigDelegateISerialCommunicatorProxy_14 swigDelegate14 = new SwigDelegateISerialCommunicatorProxy_14(SwigDirectorMethodISerialCommunicatorProxy_setRTS);
  private static SwigDelegateISerialCommunicatorProxy_15 swigDelegate15 = new SwigDelegateISerialCommunicatorProxy_15(SwigDirectorMethodISerialCommunicatorProxy_setEventReceivedListener);

  /// <summary>
  /// Creates a native object owned by this wrapper (true) and rethrows any construction error
  /// before wiring callbacks. SwigDirectorConnect must follow the this(...) call because it keys
  /// everything on swigCPtr, which that constructor sets. Wrappers made through the (IntPtr, bool)
  /// constructor never connect callbacks.
  /// </summary>
  public ISerialCommunicatorProxy() : this(BrimetoBrasatecCommonPINVOKE.new_ISerialCommunicatorProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    // This single weak handle is shared by all sixteen tables and identifies this wrapper in each.
    swigDelegateISerialCommunicatorProxyGcHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // SwigDerivedClassHasMethod is given the method name plus the parameter types in the mapper
    // array, so each check targets one signature, and only methods for which it returns true get
    // an entry. The static callbacks look up these entries, so native code reaches this instance
    // only through methods registered here.
    if (SwigDerivedClassHasMethod("connect", swigNewPointerTypeMapper0)) {
      lock(swigCallbackMapperConnect) {
        // Dictionary.Add throws ArgumentException when this native address already has an entry,
        // so registering one pointer twice fails instead of overwriting.
        swigCallbackMapperConnect.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("cancelConnect", swigNewPointerTypeMapper1)) {
      lock(swigCallbackMapperCancelConnect) {
        swigCallbackMapperCancelConnect.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("disconnect", swigNewPointerTypeMapper2)) {
      lock(swigCallbackMapperDisconnect) {
        swigCallbackMapperDisconnect.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("addConnectionStateChangedListener", swigNewPointerTypeMapper3)) {
      lock(swigCallbackMapperAddConnectionStateChangedListener) {
        swigCallbackMapperAddConnectionStateChangedListener.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("removeConnectionStateChangedListener", swigNewPointerTypeMapper4)) {
      lock(swigCallbackMapperRemoveConnectionStateChangedListener) {
        swigCallbackMapperRemoveConnectionStateChangedListener.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("getConnectionState", swigNewPointerTypeMapper5)) {
      lock(swigCallbackMapperGetConnectionState) {
        swigCallbackMapperGetConnectionState.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("pushMessage", swigNewPointerTypeMapper6)) {
      lock(swigCallbackMapperPushMessage) {
        swigCallbackMapperPushMessage.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("setMessageReceivedListener", swigNewPointerTypeMapper7)) {
      lock(swigCallbackMapperSetMessageReceivedListener) {
        swigCallbackMapperSetMessageReceivedListener.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("onNewMessageReceived", swigNewPointerTypeMapper8)) {
      lock(swigCallbackMapperOnNewMessageReceived) {
        swigCallbackMapperOnNewMessageReceived.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("setPort", swigNewPointerTypeMapper9)) {
      lock(swigCallbackMapperSetPort) {
        swigCallbackMapperSetPort.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("getPort", swigNewPointerTypeMapper10)) {
      lock(swigCallbackMapperGetPort) {
        swigCallbackMapperGetPort.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("setSerialParameter", swigNewPointerTypeMapper11)) {
      lock(swigCallbackMapperSetSerialParameter) {
        swigCallbackMapperSetSerialParameter.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("setBreak", swigNewPointerTypeMapper12)) {
      lock(swigCallbackMapperSetBreak) {
        swigCallbackMapperSetBreak.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("setDTR", swigNewPointerTypeMapper13)) {
      lock(swigCallbackMapperSetDTR) {
        swigCallbackMapperSetDTR.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("setRTS", swigNewPointerTypeMapper14)) {
      lock(swigCallbackMapperSetRTS) {
        swigCallbackMapperSetRTS.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    if (SwigDerivedClassHasMethod("setEventReceivedListener", swigNewPointerTypeMapper15)) {
      lock(swigCallbackMapperSetEventReceivedListener) {
        swigCallbackMapperSetEventReceivedListener.Add(swigCPtr.Handle, swigDelegateISerialCommunicatorProxyGcHandle);
      }
    }
    // All sixteen delegates are handed over whether or not their methods were registered above.
    BrimetoBrasatecCommonPINVOKE.ISerialCommunicatorProxy_director_connect(swigCPtr, swigDelegate0, swigDelegate1, swigDelegate2, swigDelegate3, swigDelegate4, swigDelegate5, swigDelegate6, swigDelegate7, swigDelegate8, swigDelegate9, swigDelegate10, swigDelegate11, swigDelegate12, swigDelegate13, swigDelegate14, swigDelegate15);
  }

  private void SwigDirectorDisconnect() {
    // Removal uses the same native address. Dictionary.Remove returns false for an absent key, so
    // tables this instance never joined are passed over without error. Each table is locked with
    // the same object its callback locks.
    lock(swigCallbackMapperConnect) {
      swigCallbackMapperConnect.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperCancelConnect) {
      swigCallbackMapperCancelConnect.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperDisconnect) {
      swigCallbackMapperDisconnect.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperAddConnectionStateChangedListener) {
      swigCallbackMapperAddConnectionStateChangedListener.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperRemoveConnectionStateChangedListener) {
      swigCallbackMapperRemoveConnectionStateChangedListener.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperGetConnectionState) {
      swigCallbackMapperGetConnectionState.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperPushMessage) {
      swigCallbackMapperPushMessage.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperSetMessageReceivedListener) {
      swigCallbackMapperSetMessageReceivedListener.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperOnNewMessageReceived) {
      swigCallbackMapperOnNewMessageReceived.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperSetPort) {
      swigCallbackMapperSetPort.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperGetPort) {
      swigCallbackMapperGetPort.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperSetSerialParameter) {
      swigCallbackMapperSetSerialParameter.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperSetBreak) {
      swigCallbackMapperSetBreak.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperSetDTR) {
      swigCallbackMapperSetDTR.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperSetRTS) {
      swigCallbackMapperSetRTS.Remove(swigCPtr.Handle);
    }
    lock(swigCallbackMapperSetEventReceivedListener) {
      swigCallbackMapperSetEventReceivedListener.Remove(swigCPtr.Handle);
    }
  }
  /// <summary>
  /// Parameter types used to pick the overload in the method check. The empty array stands for
  /// connect(), which takes no arguments.
  /// </summary>
  private static System.Type[] swigNewPointerTypeMapper0 = new System.Type[] {};
  /// <summary>
  /// Maps native object addresses to the weak handles of their wrappers for connect. Being static,
  /// it is shared by all instances.
  /// </summary>
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperConnect = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static bool SwigDirectorMethodISerialCommunicatorProxy_connect(IntPtr intPtr) {
    GCHandle gcHandle;
    // The lock is held while the managed connect runs, so calls through this callback run one at a
    // time across all instances, and disconnect removal on this table waits until they return. A
    // missing key makes the indexer throw KeyNotFoundException.
    lock(swigCallbackMapperConnect) {
      gcHandle = swigCallbackMapperConnect[intPtr];
      // The override's bool result goes back to native code as the callback's return value.
      return ((ISerialCommunicatorProxy)gcHandle.Target).connect();
    }
  }

  private static System.Type[] swigNewPointerTypeMapper1 = new System.Type[] {};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperCancelConnect = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static bool SwigDirectorMethodISerialCommunicatorProxy_cancelConnect(IntPtr intPtr) {
    GCHandle gcHandle;
    lock(swigCallbackMapperCancelConnect) {
      gcHandle = swigCallbackMapperCancelConnect[intPtr];
      return ((ISerialCommunicatorProxy)gcHandle.Target).cancelConnect();
    }
  }

  private static System.Type[] swigNewPointerTypeMapper2 = new System.Type[] {};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperDisconnect = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static bool SwigDirectorMethodISerialCommunicatorProxy_disconnect(IntPtr intPtr) {
    GCHandle gcHandle;
    lock(swigCallbackMapperDisconnect) {
      gcHandle = swigCallbackMapperDisconnect[intPtr];
      return ((ISerialCommunicatorProxy)gcHandle.Target).disconnect();
    }
  }

  /// <summary>
  /// typeof(IConnectionStateChangedListenerProxy) matches the managed parameter type, while native
  /// code passes a raw pointer.
  /// </summary>
  private static System.Type[] swigNewPointerTypeMapper3 = new System.Type[] {typeof(IConnectionStateChangedListenerProxy)};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperAddConnectionStateChangedListener = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_addConnectionStateChangedListener(IntPtr intPtr, IntPtr listener) {
    GCHandle gcHandle;
    lock(swigCallbackMapperAddConnectionStateChangedListener) {
      // After lookup, the raw listener pointer is wrapped in a new
      // IConnectionStateChangedListenerProxy on each call. false is passed in the position this
      // class's own constructor names cMemoryOwn.
      gcHandle = swigCallbackMapperAddConnectionStateChangedListener[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).addConnectionStateChangedListener(new IConnectionStateChangedListenerProxy(listener, false));
    }
  }

  private static System.Type[] swigNewPointerTypeMapper4 = new System.Type[] {typeof(IConnectionStateChangedListenerProxy)};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperRemoveConnectionStateChangedListener = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_removeConnectionStateChangedListener(IntPtr intPtr, IntPtr listener) {
    GCHandle gcHandle;
    lock(swigCallbackMapperRemoveConnectionStateChangedListener) {
      // Mirrors the add callback above, with its own table, its own lock and a fresh listener
      // wrapper for each call.
      gcHandle = swigCallbackMapperRemoveConnectionStateChangedListener[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).removeConnectionStateChangedListener(new IConnectionStateChangedListenerProxy(listener, false));
    }
  }

  private static System.Type[] swigNewPointerTypeMapper5 = new System.Type[] {};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperGetConnectionState = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static int SwigDirectorMethodISerialCommunicatorProxy_getConnectionState(IntPtr intPtr) {
    GCHandle gcHandle;
    lock(swigCallbackMapperGetConnectionState) {
      gcHandle = swigCallbackMapperGetConnectionState[intPtr];
      // The managed getConnectionState result goes through an explicit int cast, because the
      // delegate for this slot returns int to native code.
      return (int) ((ISerialCommunicatorProxy)gcHandle.Target).getConnectionState();
    }
  }

  /// <summary>
  /// typeof(byte[]) matches the managed pushMessage signature, although native code delivers an
  /// ArrayAndSizeBundle.
  /// </summary>
  private static System.Type[] swigNewPointerTypeMapper6 = new System.Type[] {typeof(byte[])};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperPushMessage = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_pushMessage(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle message) {
    GCHandle gcHandle;
    lock(swigCallbackMapperPushMessage) {
      // A managed array of exactly _size bytes is filled from _array before the lookup, so the
      // override gets its own array. For example, _size 5 gives a 5-byte copy, and _size 0 gives
      // an empty array with nothing copied.
      var message2 = new byte[(int) message._size];
      System.Runtime.InteropServices.Marshal.Copy(message._array, message2, 0, (int) message._size);
      gcHandle = swigCallbackMapperPushMessage[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).pushMessage(message2);
    }
  }

  private static System.Type[] swigNewPointerTypeMapper7 = new System.Type[] {typeof(IMessageReceivedListenerProxy)};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperSetMessageReceivedListener = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_setMessageReceivedListener(IntPtr intPtr, IntPtr listener) {
    GCHandle gcHandle;
    lock(swigCallbackMapperSetMessageReceivedListener) {
      // The message listener pointer is wrapped the same way as the connection listeners, with
      // false in the ownership position.
      gcHandle = swigCallbackMapperSetMessageReceivedListener[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).setMessageReceivedListener(new IMessageReceivedListenerProxy(listener, false));
    }
  }

  private static System.Type[] swigNewPointerTypeMapper8 = new System.Type[] {typeof(byte[])};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperOnNewMessageReceived = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_onNewMessageReceived(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle receivedMessage) {
    GCHandle gcHandle;
    lock(swigCallbackMapperOnNewMessageReceived) {
      // Same copy as pushMessage: receivedMessage._size bytes from receivedMessage._array into a
      // new byte[], done before the lookup and under this table's lock.
      var receivedMessage2 = new byte[(int) receivedMessage._size];
      System.Runtime.InteropServices.Marshal.Copy(receivedMessage._array, receivedMessage2, 0, (int) receivedMessage._size);
      gcHandle = swigCallbackMapperOnNewMessageReceived[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).onNewMessageReceived(receivedMessage2);
    }
  }

  /// <summary>
  /// typeof(int) selects the setPort(int) signature for the method check.
  /// </summary>
  private static System.Type[] swigNewPointerTypeMapper9 = new System.Type[] {typeof(int)};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperSetPort = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_setPort(IntPtr intPtr, int port) {
    GCHandle gcHandle;
    lock(swigCallbackMapperSetPort) {
      // Native calls to setPort arrive here and run the managed virtual setPort on the wrapper
      // found by address.
      gcHandle = swigCallbackMapperSetPort[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).setPort(port);
    }
  }

  private static System.Type[] swigNewPointerTypeMapper10 = new System.Type[] {};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperGetPort = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static int SwigDirectorMethodISerialCommunicatorProxy_getPort(IntPtr intPtr) {
    GCHandle gcHandle;
    lock(swigCallbackMapperGetPort) {
      gcHandle = swigCallbackMapperGetPort[intPtr];
      // Returns the managed getPort result to native code as an int.
      return ((ISerialCommunicatorProxy)gcHandle.Target).getPort();
    }
  }

  /// <summary>
  /// The order and types here must match setSerialParameter(int, int, int, char) exactly, or the
  /// method check fails and no entry is made.
  /// </summary>
  private static System.Type[] swigNewPointerTypeMapper11 = new System.Type[] {typeof(int), typeof(int), typeof(int), typeof(char)};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperSetSerialParameter = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_setSerialParameter(IntPtr intPtr, int baudrate, int databit, int stopbit, char parity) {
    GCHandle gcHandle;
    lock(swigCallbackMapperSetSerialParameter) {
      // All four arguments pass to the override unchanged, in the order the native side supplied
      // them.
      gcHandle = swigCallbackMapperSetSerialParameter[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).setSerialParameter(baudrate, databit, stopbit, parity);
    }
  }

  private static System.Type[] swigNewPointerTypeMapper12 = new System.Type[] {typeof(bool)};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperSetBreak = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_setBreak(IntPtr intPtr, bool on) {
    GCHandle gcHandle;
    lock(swigCallbackMapperSetBreak) {
      // Each of the three flag callbacks, setBreak, setDTR and setRTS, has its own table and lock,
      // so contention in one does not block the others.
      gcHandle = swigCallbackMapperSetBreak[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).setBreak(on);
    }
  }

  private static System.Type[] swigNewPointerTypeMapper13 = new System.Type[] {typeof(bool)};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperSetDTR = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_setDTR(IntPtr intPtr, bool on) {
    GCHandle gcHandle;
    lock(swigCallbackMapperSetDTR) {
      gcHandle = swigCallbackMapperSetDTR[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).setDTR(on);
    }
  }

  private static System.Type[] swigNewPointerTypeMapper14 = new System.Type[] {typeof(bool)};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperSetRTS = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_setRTS(IntPtr intPtr, bool on) {
    GCHandle gcHandle;
    lock(swigCallbackMapperSetRTS) {
      gcHandle = swigCallbackMapperSetRTS[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).setRTS(on);
    }
  }

  private static System.Type[] swigNewPointerTypeMapper15 = new System.Type[] {typeof(IEventReceivedListenerProxy)};
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigCallbackMapperSetEventReceivedListener = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  private static void SwigDirectorMethodISerialCommunicatorProxy_setEventReceivedListener(IntPtr intPtr, IntPtr listener) {
    GCHandle gcHandle;
    lock(swigCallbackMapperSetEventReceivedListener) {
      // Wraps the event listener pointer with false in the ownership position before calling the
      // managed setEventReceivedListener.
      gcHandle = swigCallbackMapperSetEventReceivedListener[intPtr];
      ((ISerialCommunicatorProxy)gcHandle.Target).setEventReceivedListener(new IEventReceivedListenerProxy(listener, false));
    }
  }

  /// <summary>
  /// Signatures native code uses to call back. The first argument is always the native object
  /// address, used as the table key. The numbers 0 to 15 pair with swigDelegate0 to swigDelegate15
  /// and with their order in director_connect.
  /// </summary>
  public delegate bool SwigDelegateISerialCommunicatorProxy_0(IntPtr intPtr);
  public delegate bool SwigDelegateISerialCommunicatorProxy_1(IntPtr intPtr);
  public delegate bool SwigDelegateISerialCommunicatorProxy_2(IntPtr intPtr);
  public delegate void SwigDelegateISerialCommunicatorProxy_3(IntPtr intPtr, IntPtr listener);
  public delegate void SwigDelegateISerialCommunicatorProxy_4(IntPtr intPtr, IntPtr listener);
  public delegate int SwigDelegateISerialCommunicatorProxy_5(IntPtr intPtr);
  /// <summary>
  /// The message arrives as an ArrayAndSizeBundle holding a pointer and a size, which the callback
  /// copies into a byte[].
  /// </summary>
  public delegate void SwigDelegateISerialCommunicatorProxy_6(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle message);
  public delegate void SwigDelegateISerialCommunicatorProxy_7(IntPtr intPtr, IntPtr listener);
  public delegate void SwigDelegateISerialCommunicatorProxy_8(IntPtr intPtr, BrimetoBrasatecCommonPINVOKE.ArrayAndSizeBundle receivedMessage);
  public delegate void SwigDelegateISerialCommunicatorProxy_9(IntPtr intPtr, int port);
  public delegate int SwigDelegateISerialCommunicatorProxy_10(IntPtr intPtr);
  public delegate void SwigDelegateISerialCommunicatorProxy_11(IntPtr intPtr, int baudrate, int databit, int stopbit, char parity);
  public delegate void SwigDelegateISerialCommunicatorProxy_12(IntPtr intPtr, bool on);
  public delegate void SwigDelegateISerialCommunicatorProxy_13(IntPtr intPtr, bool on);
  public delegate void SwigDelegateISerialCommunicatorProxy_14(IntPtr intPtr, bool on);
  public delegate void SwigDelegateISerialCommunicatorProxy_15(IntPtr intPtr, IntPtr listener);
}

}
