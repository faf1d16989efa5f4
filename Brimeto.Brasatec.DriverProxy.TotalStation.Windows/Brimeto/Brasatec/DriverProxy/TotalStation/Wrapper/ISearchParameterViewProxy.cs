/*
 * Gives managed code a handle on a native search parameter that selects a search view, subclassing
 * ISearchParameterProxy; getters and setters cross into NativeBindings as plain ints and surface
 * native failures as thrown exceptions.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public
class ISearchParameterViewProxy : ISearchParameterProxy {
	private HandleRef swigCPtr;

	 /// <summary>
	 /// swigCPtr keeps the pointer as passed, while the base stores the upcast form returned by
	 /// NativeBindings.
	 /// </summary>
	 internal ISearchParameterViewProxy ( IntPtr cPtr, bool cMemoryOwn ) :
		 base(NativeBindings.CSharp_ISearchParameterViewProxy_SWIGUpcast(cPtr), cMemoryOwn) {
		swigCPtr = new HandleRef(this, cPtr);
	}

	 internal static HandleRef GetCPtr ( ISearchParameterViewProxy obj ) {
		return ( obj != null ) ? obj.swigCPtr : new HandleRef(null, IntPtr.Zero);
	}

	~ISearchParameterViewProxy () {
		Dispose();
	}

	 public override void Dispose () {
		lock ( this ) {
			if ( swigCPtr.Handle != IntPtr.Zero ) {
				// Only an owning wrapper deletes the native object; a borrowed one just drops its
				// pointer.
				if ( swigCMemOwn ) {
					swigCMemOwn = false;
					NativeBindings.CSharp_delete_ISearchParameterViewProxy(swigCPtr);
				}
				swigCPtr = new HandleRef(null, IntPtr.Zero);
			}
			global::System.GC.SuppressFinalize(this);
			base.Dispose();
		}
	}

	 public override bool Equals ( object obj ) {
		bool equal = false;
		if ( obj is ISearchParameterViewProxy ) {
			equal = ( ( (ISearchParameterViewProxy)obj ).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64() );
		}
		return equal;
	}

	 public override int GetHashCode () {
		// The 64-bit address is truncated to int, so 0x100000010 hashes to 16; wrappers that are
		// equal still hash alike.
		return (int)swigCPtr.Handle.ToInt64();
	}

	 public virtual SearchViewProxy getSearchView () {
		int ret = NativeBindings.CSharp_ISearchParameterViewProxy_getSearchView(swigCPtr);
		if ( NativeBindings.PendingException.HasPendingException ) throw NativeBindings.PendingException.TakePendingException();
		return (SearchViewProxy)ret;
	}

	 public virtual void setSearchView ( SearchViewProxy searchView ) {
		// The enum travels to native code as its int value.
		NativeBindings.CSharp_ISearchParameterViewProxy_setSearchView(swigCPtr, (int)searchView);
		if ( NativeBindings.PendingException.HasPendingException ) throw NativeBindings.PendingException.TakePendingException();
	}
}

}
