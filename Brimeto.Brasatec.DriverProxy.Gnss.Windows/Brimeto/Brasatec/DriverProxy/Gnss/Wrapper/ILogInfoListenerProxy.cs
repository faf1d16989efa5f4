/*
 * Lets managed code receive log-info updates from native code by subclassing this class and
 * overriding onLogInfoUpdate. The public constructor creates an owned native listener. initMembers
 * then puts the instance in a static, pointer-keyed table under a weak handle, but only when a
 * subclass overrides the method, and connects one static callback delegate. When native code
 * fires, SwigDirectorlogInfoUpdateListener looks up the pointer, resolves the weak handle and
 * calls the override. Dispose deletes an owned native listener and removes its table entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
	using System;
	using System.Collections.Generic;
	using System.Runtime.InteropServices;
	using App.Gnss;

public class ILogInfoListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// A weak handle, so the callback table does not keep this listener alive.
  /// </summary>
  private GCHandle swigGCHandle;

  internal ILogInfoListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ILogInfoListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogInfoListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILogInfoListenerProxy(swigCPtr);
          // Removing the table entry makes later native callbacks for this pointer return without
          // calling into this object.
          SwigDirectorDispose();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ILogInfoListenerProxy) {
      equal = (((ILogInfoListenerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void onLogInfoUpdate(LogInfoUpdateProxy logInfoUpdate) {
    // The base implementation passes the update on to the native listener's own method.
    NativeBindings.SWIGILogInfoListenerProxy_onLogInfoUpdate(swigCPtr, LogInfoUpdateProxy.GetCPtr(logInfoUpdate));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Passing true as the ownership flag means Dispose will delete the created native listener.
  /// </summary>
  public ILogInfoListenerProxy() : this(NativeBindings.new_ILogInfoListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    initMembers();
  }

  private void initMembers() {
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);

    // Only a subclass override is registered; the dispatcher skips an unregistered pointer.
    if( MethodOverridden("onLogInfoUpdate", typeOfParam_1) )
    {
      lock( swigCallbacks )
      {
        swigCallbacks.Add( swigCPtr.Handle, swigGCHandle);
      }
    }
    // The delegate is connected even when nothing was registered. Because swigDelegate0 is static,
    // it stays reachable while native code holds it.
    NativeBindings.SWIGILogInfoListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDispose() {
      lock( swigCallbacks )
      {
        swigCallbacks.Remove( swigCPtr.Handle );
      }
  }

  private bool MethodOverridden(string methodName, Type[] methodTypes) {
    // Only a parameter list of exactly LogInfoUpdateProxy matches typeOfParam_1. An overload with
    // a different parameter type or count is skipped.
    System.Reflection.MethodInfo[] methods = GetType().GetMethods(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic);
    System.Reflection.MethodInfo methodInfo = null;

    for (int i = 0; i < methods.Length; i++)
    {
      if (methods[i].Name == methodName)
      {
        System.Reflection.ParameterInfo[] parameters = methods[i].GetParameters();
        if (parameters != null && parameters.Length == methodTypes.Length)
        {
          bool methodFound = true;
          for (int j = 0; j < parameters.Length; j++)
          {
            // Types must be identical; a derived or base parameter type does not count as a match.
            if (parameters[j].ParameterType != methodTypes[j])
            {
              methodFound = false;
              break;
            }
          }
          if (methodFound)
          {
            methodInfo = methods[i];
            break;
          }
        }
      }
    }
    if (methodInfo == null) return false;
    // Only a method of that name and signature declared in a subclass passes, not the base one.
    return methodInfo.DeclaringType.IsSubclassOf(typeof(ILogInfoListenerProxy));
  }

  private static void SwigDirectorlogInfoUpdateListener(IntPtr intPtr, IntPtr logInfoUpdate) {
    GCHandle gch;
    lock (swigCallbacks)
    {
      // Only the lookup runs under the lock; the user override runs after it is released.
      if (!swigCallbacks.TryGetValue(intPtr, out gch)) return;
    }
    // Target is null once the weakly held listener has been collected, and then the update is
    // dropped.
    ILogInfoListenerProxy target = (ILogInfoListenerProxy)gch.Target;
    // The update wrapper gets false as its ownership flag, so disposing it does not delete the
    // native update.
    if (target != null) target.onLogInfoUpdate(new LogInfoUpdateProxy(logInfoUpdate, false));
  }

  public delegate void LogInfoUpdateDelegate(IntPtr intPtr, IntPtr logInfoUpdate);

  /// <summary>
  /// Holding the delegate in a static field keeps it from being collected while native code may
  /// still call it.
  /// </summary>
  private static LogInfoUpdateDelegate swigDelegate0 = new LogInfoUpdateDelegate(SwigDirectorlogInfoUpdateListener);

  private static Type[] typeOfParam_1 = new Type[] { typeof(LogInfoUpdateProxy) };

  /// <summary>
  /// All instances share this table, which is why every add, remove and lookup happens under a lock
  /// on it.
  /// </summary>
  private static Dictionary<IntPtr, GCHandle> swigCallbacks = new Dictionary<IntPtr, GCHandle>();

}

}
