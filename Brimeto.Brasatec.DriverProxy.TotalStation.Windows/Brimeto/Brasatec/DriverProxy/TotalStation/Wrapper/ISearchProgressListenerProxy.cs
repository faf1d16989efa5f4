/*
 * Lets managed code both call a native search-progress listener and subclass it to receive
 * progress callbacks from native code. The public constructor creates an owned native listener,
 * then registers a static delegate with it; when the subclass overrides searchProgressChanged, a
 * weak handle to the wrapper is also stored in a static map keyed by native pointer. Native calls
 * arrive at the static callback, which looks up the map, resolves the weak handle and invokes the
 * managed override. Dispose deletes the native listener and removes the map entry, so later
 * callbacks for that pointer are ignored.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public
class ISearchProgressListenerProxy : global::System.IDisposable {
	private HandleRef swigCPtr;
	protected bool swigCMemOwn;
	/// <summary>
	/// Weak, so neither this field nor the static map keeps the listener alive.
	/// </summary>
	private GCHandle callbackGCH;

	 internal ISearchProgressListenerProxy ( IntPtr cPtr, bool cMemoryOwn ) {
		swigCMemOwn = cMemoryOwn;
		swigCPtr = new HandleRef(this, cPtr);
	}

	 internal static HandleRef GetCPtr ( ISearchProgressListenerProxy obj ) {
		return ( obj != null ) ? obj.swigCPtr : new HandleRef(null, IntPtr.Zero);
	}

	~ISearchProgressListenerProxy () {
		Dispose();
	}

	 public virtual void Dispose () {
		lock ( this ) {
			if ( swigCPtr.Handle != IntPtr.Zero ) {
				if ( swigCMemOwn ) {
					swigCMemOwn = false;
					NativeBindings.CSharp_delete_ISearchProgressListenerProxy(swigCPtr);
					// Removal happens while swigCPtr still holds the pointer, since the map is
					// keyed by it and the handle is zeroed just after.
					swigDirectorDisconnect();
				}
				swigCPtr = new HandleRef(null, IntPtr.Zero);
			}
			GC.SuppressFinalize(this);
		}
	}

	 public override bool Equals ( object obj ) {
		bool equal = false;
		if ( obj is ISearchProgressListenerProxy ) {
			equal = ( ( (ISearchProgressListenerProxy)obj ).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64() );
		}
		return equal;
	}

	 public override int GetHashCode () {
		return (int)swigCPtr.Handle.ToInt64();
	}

	 public virtual void searchProgressChanged ( SearchProgressEventProxy arg0 ) {
		NativeBindings.CSharp_ISearchProgressListenerProxy_searchProgressChanged(swigCPtr, SearchProgressEventProxy.GetCPtr(arg0));
		if ( NativeBindings.PendingException.HasPendingException ) throw NativeBindings.PendingException.TakePendingException();
	}

	public delegate void SwigDelegateISearchProgressListenerProxy_0(IntPtr intPtr, IntPtr arg0);

	/// <summary>
	/// Held in a static field so the delegate passed to native code is never collected while native
	/// code may call it.
	/// </summary>
	private static
	SwigDelegateISearchProgressListenerProxy_0 SwigDelegateISearchProgressListenerProxy_0CB = new SwigDelegateISearchProgressListenerProxy_0(SwigDirectorsearchProgressChanged);
	private static
	Type[] methodTypesSwigDirectorsearchProgressChanged = { typeof(SearchProgressEventProxy) };
	/// <summary>
	/// Shared by all instances and guarded by locking on itself; only wrappers whose type overrides
	/// searchProgressChanged are entered.
	/// </summary>
	private static
	Dictionary<IntPtr, GCHandle> callbackGCHs_ISearchProgressListenerProxy = new Dictionary<IntPtr, GCHandle>();

	public ISearchProgressListenerProxy () : this(NativeBindings.CSharp_new_ISearchProgressListenerProxy(), true) {
		if ( NativeBindings.PendingException.HasPendingException ) throw NativeBindings.PendingException.TakePendingException();
		swigDirectorConnect();
	}

	private void swigDirectorConnect () {
		GCHandle tmpGC = GCHandle.Alloc(this, GCHandleType.Weak);
		callbackGCH = tmpGC;
		// Without an override, no entry is added and native callbacks for this pointer return
		// without doing anything.
		if ( SwigDerivedClassHasMethod("searchProgressChanged", methodTypesSwigDirectorsearchProgressChanged) ) {
			lock ( callbackGCHs_ISearchProgressListenerProxy ) {
				callbackGCHs_ISearchProgressListenerProxy.Add(swigCPtr.Handle, callbackGCH);
			}
		}
		NativeBindings.CSharp_ISearchProgressListenerProxy_director_connect(swigCPtr, SwigDelegateISearchProgressListenerProxy_0CB);
	}

	private void swigDirectorDisconnect () {
		lock ( callbackGCHs_ISearchProgressListenerProxy ) {
			callbackGCHs_ISearchProgressListenerProxy.Remove(swigCPtr.Handle);
		}
	}

	private bool SwigDerivedClassHasMethod ( string methodName, Type[] methodTypes ) {
		MethodInfo derivedMethod = null;
		// For a subclass that overrides searchProgressChanged(SearchProgressEventProxy), the
		// match's declaring type is that subclass and the check returns true; without an override
		// it is ISearchProgressListenerProxy itself, which is not its own subclass, so it returns
		// false.
		MethodInfo[] methods = GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance | BindingFlags.NonPublic);
		for ( int i = 0; i < methods.Length; ++i ) {
			if ( methods[i].Name == methodName ) {
				ParameterInfo[] methodParameters = methods[i].GetParameters();
				if ( methodParameters != null && methodParameters.Length == methodTypes.Length ) {
					bool methodsEqual = true;
					for ( int j = 0; j < methodParameters.Length; ++j ) {
						// Parameter types must match exactly; a method taking a derived parameter
						// type does not count.
						if ( methodParameters[j].ParameterType != methodTypes[j] ) {
							methodsEqual = false; break;
						}
					}
					if ( methodsEqual == true ) {
						derivedMethod = methods[i]; break;
					}
				}
			}
		}
		return ( derivedMethod != null && derivedMethod.DeclaringType.IsSubclassOf(typeof(ISearchProgressListenerProxy)) );
	}

	/// <summary>
	/// The event wrapper is created without ownership, so disposing it never frees the native
	/// event. The call runs after the map lock is released.
	/// </summary>
	private static void SwigDirectorsearchProgressChanged ( IntPtr intPtr, IntPtr arg0 ) {
		GCHandle tmpGC;
		lock ( callbackGCHs_ISearchProgressListenerProxy ) {
			// An unknown pointer, such as one already disposed, is ignored.
			if ( !callbackGCHs_ISearchProgressListenerProxy.TryGetValue(intPtr, out tmpGC) ) return;
		}
		// Target is null once the weakly held listener has been collected, and the callback is
		// then dropped.
		ISearchProgressListenerProxy target = (ISearchProgressListenerProxy)tmpGC.Target;
		if ( target != null ) target.searchProgressChanged(new SearchProgressEventProxy(arg0, false));
	}
}

}
