/*
 * Connects a native focus-changed listener to managed code in both directions: managed calls go to
 * the native listener, and native callbacks come back to a managed instance. The public
 * constructor creates and owns the native object, then registers a static callback delegate. When
 * native code calls back, it passes the listener's native pointer. A shared static dictionary maps
 * that pointer to a weak handle on the managed instance, whose virtual focusChanged then runs.
 * Dispose deletes an owned native object and removes its dictionary entry.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using CameraFeatures;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
	public partial class IFocusChangedListenerProxy : IDisposable
	{
        public delegate void SwigDelegateIFocusChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);

        private HandleRef swigCPtr;
        protected bool swigCMemOwn;
        /// <summary>
        /// Kept in a static field so the delegate given to native code stays reachable for as long
        /// as the type is loaded.
        /// </summary>
        private static IFocusChangedListenerProxy.SwigDelegateIFocusChangedListenerProxy_0 swigDelegate0 = new IFocusChangedListenerProxy.SwigDelegateIFocusChangedListenerProxy_0(IFocusChangedListenerProxy.SwigDirectorfocusChanged);
        private global::System.Runtime.InteropServices.GCHandle swigGCHandle;
        private static System.Type[] swigMethodTypes0 = new System.Type[]
		{
			typeof(FocusChangedEventProxy)
		};

        /// <summary>
        /// Shared by all instances and locked on itself. Values are weak handles, so an entry does
        /// not keep its listener alive.
        /// </summary>
        private static Dictionary<IntPtr, GCHandle> handleMap = new Dictionary<IntPtr, GCHandle>();
        internal IFocusChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn)
		{
			this.swigCMemOwn = cMemoryOwn;
			this.swigCPtr = new HandleRef(this, cPtr);
		}

		internal static HandleRef GetCPtr(IFocusChangedListenerProxy obj)
		{
			return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
		}

		~IFocusChangedListenerProxy()
		{
			this.Dispose();
		}

		public virtual void Dispose()
		{
			lock (this)
			{
				// The pointer is cleared on every pass through here, so a second Dispose,
				// including the finalizer's, does nothing.
				if (!(this.swigCPtr.Handle == IntPtr.Zero))
				{
					if (this.swigCMemOwn)
					{
						this.swigCMemOwn = false;
						NativeMethods.delete_IFocusChangedListenerProxy(this.swigCPtr);
						// This must run before the pointer is cleared below, because the
						// dictionary key is that pointer.
						this.RemoveHandle();
					}
					this.swigCPtr = new HandleRef(null, IntPtr.Zero);
				}
				GC.SuppressFinalize(this);
			}
		}

		public override bool Equals(object obj)
		{
			return obj is IFocusChangedListenerProxy && this.swigCPtr.Handle == ((IFocusChangedListenerProxy)obj).swigCPtr.Handle;
		}

		public override int GetHashCode()
		{
			// Cuts the pointer to 32 bits; wrappers that are equal under Equals share a pointer
			// and so share a hash.
			return (int)this.swigCPtr.Handle.ToInt64();
		}

		public virtual void focusChanged(FocusChangedEventProxy arg0)
		{
			NativeMethods.IFocusChangedListenerProxy_focusChanged(this.swigCPtr, FocusChangedEventProxy.GetHandle(arg0));
			// Native failures are recorded in ErrorState and rethrown here as managed exceptions.
			if (NativeMethods.ErrorState.Pending)
			{
				throw NativeMethods.ErrorState.Retrieve();
			}
		}

		public IFocusChangedListenerProxy()
			: this(NativeMethods.new_IFocusChangedListenerProxy(), true)
		{
			if (NativeMethods.ErrorState.Pending)
			{
				throw NativeMethods.ErrorState.Retrieve();
			}
			// Runs only after the native object exists and no error is pending.
			this.SwigDirectorConnect();
		}

		private void SwigDirectorConnect()
		{
			this.swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
			// Only instances that pass this check for the handler method are put in the map;
			// native calls for any other instance find no key and are skipped.
			if (SwigDerivedClassHasMethod("focusChanged", IFocusChangedListenerProxy.swigMethodTypes0))
			{
				lock (handleMap)
				{
					handleMap.Add(this.swigCPtr.Handle, this.swigGCHandle);
				}
			}
			NativeMethods.IFocusChangedListenerProxy_director_connect(this.swigCPtr, swigDelegate0);
		}

		private void RemoveHandle()
		{
			lock (handleMap)
			{
				handleMap.Remove(this.swigCPtr.Handle);
			}
		}

		private static void SwigDirectorfocusChanged(IntPtr intPtr, IntPtr arg0)
		{
			GCHandle target;
			// The lookup holds the lock, but the handler runs after the lock is released. Target
			// is null once the instance has been collected, and the call is then skipped. The
			// event wrapper is built without ownership, so it never deletes the native event.
			lock (handleMap)
			{
				if (!handleMap.TryGetValue(intPtr, out target)) return;
			}
			((IFocusChangedListenerProxy)target.Target)?.focusChanged(new FocusChangedEventProxy(arg0, false));
		}
	}
}
