/*
 * Wraps a native search parameter that carries a target mode as a managed ISearchParameterProxy
 * subclass, routing every read and write through NativeBindings and rethrowing any exception the
 * native call left pending.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public
class ISearchParameterTargetModeProxy : ISearchParameterProxy {
	private HandleRef swigCPtr;

	 /// <summary>
	 /// The base gets the pointer upcast to its own type while this class keeps the original; both
	 /// share one ownership flag.
	 /// </summary>
	 internal ISearchParameterTargetModeProxy ( IntPtr cPtr, bool cMemoryOwn ) :
		 base(NativeBindings.CSharp_ISearchParameterTargetModeProxy_SWIGUpcast(cPtr), cMemoryOwn) {
		swigCPtr = new HandleRef(this, cPtr);
	}

	 internal static HandleRef GetCPtr ( ISearchParameterTargetModeProxy obj ) {
		return ( obj != null ) ? obj.swigCPtr : new HandleRef(null, IntPtr.Zero);
	}

	~ISearchParameterTargetModeProxy () {
		Dispose();
	}

	 public override void Dispose () {
		lock ( this ) {
			// Zeroing the handle afterwards makes repeated calls, including the finalizer's, skip
			// the native delete.
			if ( swigCPtr.Handle != IntPtr.Zero ) {
				if ( swigCMemOwn ) {
					swigCMemOwn = false;
					NativeBindings.CSharp_delete_ISearchParameterTargetModeProxy(swigCPtr);
				}
				swigCPtr = new HandleRef(null, IntPtr.Zero);
			}
			global::System.GC.SuppressFinalize(this);
			base.Dispose();
		}
	}

	 public override bool Equals ( object obj ) {
		bool equal = false;
		if ( obj is ISearchParameterTargetModeProxy ) {
			// Equality is by native address, so two wrappers over one native object are equal.
			equal = ( ( (ISearchParameterTargetModeProxy)obj ).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64() );
		}
		return equal;
	}

	 public override int GetHashCode () {
		return (int)swigCPtr.Handle.ToInt64();
	}

	 public virtual TargetModeProxy getTargetMode () {
		int ret = NativeBindings.CSharp_ISearchParameterTargetModeProxy_getTargetMode(swigCPtr);
		// The pending exception is checked before the int is turned into a TargetModeProxy.
		if ( NativeBindings.PendingException.HasPendingException ) throw NativeBindings.PendingException.TakePendingException();
		return (TargetModeProxy)ret;
	}

	 public virtual void setTargetMode ( TargetModeProxy targetMode ) {
		NativeBindings.CSharp_ISearchParameterTargetModeProxy_setTargetMode(swigCPtr, (int)targetMode);
		if ( NativeBindings.PendingException.HasPendingException ) throw NativeBindings.PendingException.TakePendingException();
	}
}

}
