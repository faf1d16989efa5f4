/*
 * Lets managed code receive correction-data updates from a native listener object. The public
 * constructor creates and owns the native listener. It then takes a weak handle to this wrapper
 * and stores it in a static dictionary keyed by the native address when a subclass overrides
 * onCorrectionDataReceivedUpdate. Finally it connects one shared static delegate to native. A
 * native callback enters SwigDirectorOnCorrectionDataReceivedUpdate, which finds the handle by
 * address and calls the virtual method on the live wrapper; Dispose deletes the owned native
 * object and drops its dictionary entry.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Reflection;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public class ICorrectionDataReceivedListenerProxy : IDisposable {
    /// <summary>
    /// Native listener address; it is also the dictionary key, and Dispose zeroes it so later calls
    /// skip deletion.
    /// </summary>
    private HandleRef swigCPtr;
    /// <summary>
    /// True only while this wrapper must delete the native listener; cleared before deletion so the
    /// deletion happens once.
    /// </summary>
    protected bool swigCMemOwn;
    /// <summary>
    /// Weak, so the static dictionary holding it does not keep the listener alive.
    /// </summary>
    private GCHandle gcHandle;

    /// <summary>
    /// Wraps an existing pointer without calling InitCallbackMethods, so a wrapper made this way
    /// gets no dictionary entry.
    /// </summary>
    internal ICorrectionDataReceivedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef GetListenerHandle(ICorrectionDataReceivedListenerProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    ~ICorrectionDataReceivedListenerProxy() {
      Dispose();
    }

    /// <summary>
    /// UnRegisterCallbackDictionary reads swigCPtr.Handle, so it must run before the handle is
    /// zeroed below; a wrapper that does not own its native object leaves the dictionary untouched.
    /// </summary>
    public virtual void Dispose() {
        lock(this) {
          if(swigCPtr.Handle != IntPtr.Zero) {
            if (swigCMemOwn) {
              swigCMemOwn = false;
              NativeBindings.delete_ICorrectionDataReceivedListenerProxy(swigCPtr);
              UnRegisterCallbackDictionary();
            }
            swigCPtr = new HandleRef(null, IntPtr.Zero);
          }
          GC.SuppressFinalize(this);
        }
    }
		
		/// <summary>
		/// Equality is by native address, so two wrappers over one native listener are equal.
		/// </summary>
		public override bool Equals(object obj)
		{
		bool equal = false;
		if (obj is ICorrectionDataReceivedListenerProxy)
			equal = (((ICorrectionDataReceivedListenerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
		return equal;
		}

		public override int GetHashCode()
		{
		return (int)this.swigCPtr.Handle.ToInt64();
		}

    public virtual void onCorrectionDataReceivedUpdate(CorrectionDataReceivedUpdateProxy ntripDataReceivedUpdate) {
      NativeBindings.ICorrectionDataReceivedListenerProxy_onCorrectionDataReceivedUpdate(swigCPtr, CorrectionDataReceivedUpdateProxy.GetHandleRef(ntripDataReceivedUpdate));
      // A native error is recorded as pending during the call and rethrown here as a managed
      // exception.
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    /// <summary>
    /// If native creation fails, the exception is thrown before any callback is registered.
    /// </summary>
    public ICorrectionDataReceivedListenerProxy() : this(NativeBindings.new_ICorrectionDataReceivedListenerProxy(), true) {
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      InitCallbackMethods();
    }
/// <summary>
/// One delegate shared by all instances; the static field keeps it reachable while native code
/// holds it.
/// </summary>
private static SwigDelegateICorrectionDataReceivedListenerProxy_0 onCorrectionDataReceivedUpdateDelegate = new SwigDelegateICorrectionDataReceivedListenerProxy_0(SwigDirectorOnCorrectionDataReceivedUpdate);
private static Type[] onCorrectionDataReceivedUpdateMethodTypes = new Type[] { typeof(CorrectionDataReceivedUpdateProxy) };

private void InitCallbackMethods() {
	gcHandle = GCHandle.Alloc(this, GCHandleType.Weak);

  // An entry is added only when a subclass overrides the method. Dispatch on a base instance finds
  // no key and is skipped.
  if (HasCallbackMethod("onCorrectionDataReceivedUpdate", onCorrectionDataReceivedUpdateMethodTypes))
  {
    lock(directorCallbackDictionary) {
      directorCallbackDictionary.Add(swigCPtr.Handle, gcHandle);
    }
  }

  // Connects for every instance, even without an override; callbacks for unregistered addresses
  // return early.
  NativeBindings.ICorrectionDataReceivedListenerProxy_director_connect(swigCPtr, onCorrectionDataReceivedUpdateDelegate);
}

private void UnRegisterCallbackDictionary() {
  lock(directorCallbackDictionary) {
    directorCallbackDictionary.Remove(swigCPtr.Handle);
  }
}

/// <summary>
/// Looks for an instance method with this name and exactly these parameter types. Returns true
/// only when that method is declared in a subclass, not for the base declaration.
/// </summary>
private bool HasCallbackMethod(string methodName, Type[] methodTypes) {
  MethodInfo methodInfo = null;
	MethodInfo[] methodInfoArray = GetType().GetMethods(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);

  for (int i = 0; i < methodInfoArray.Length; i++) {
    if (methodInfoArray[i].Name == methodName) {
      ParameterInfo[] parameters = methodInfoArray[i].GetParameters();
      if (parameters == null || parameters.Length != methodTypes.Length)
        continue;

      bool parametersMatch = true;
      for (int j = 0; j < parameters.Length; j++) {
        if (parameters[j].ParameterType != methodTypes[j]) {
          parametersMatch = false;
          break;
        }
      }

      if (!parametersMatch)
        continue;

      methodInfo = methodInfoArray[i];
      break;
    }
  }
  if (methodInfo == null)
    return false;

  // With an override, GetMethods yields that override with the subclass as declaring type; without
  // one it yields the base method, and IsSubclassOf is false for the type itself.
  return methodInfo.DeclaringType.IsSubclassOf(typeof(ICorrectionDataReceivedListenerProxy));
}

private static void SwigDirectorOnCorrectionDataReceivedUpdate(IntPtr intPtr, IntPtr ntripDataReceivedUpdate) {
	GCHandle gch = default(GCHandle);
	lock(directorCallbackDictionary) {
		// A pointer that was never registered or has already been removed is skipped, as is a
		// listener that has already been collected.
		if (!directorCallbackDictionary.TryGetValue(intPtr, out gch)) return;
	}
	ICorrectionDataReceivedListenerProxy target = (ICorrectionDataReceivedListenerProxy)gch.Target;
	// The update wrapper is made non-owning, so it never deletes the native update.
	if (target != null) target.onCorrectionDataReceivedUpdate(new CorrectionDataReceivedUpdateProxy(ntripDataReceivedUpdate, false));
}

    public delegate void SwigDelegateICorrectionDataReceivedListenerProxy_0(IntPtr intPtr, IntPtr ntripDataReceivedUpdate);

    /// <summary>
    /// Shared by all instances and read or changed only under a lock on itself.
    /// </summary>
    private static Dictionary< IntPtr, GCHandle > directorCallbackDictionary = new Dictionary< IntPtr, GCHandle >();
  }
}
