/*
 * Wraps a native focus-state-changed listener, forwarding managed calls to it and routing native
 * callbacks to a managed instance. The public constructor allocates and owns the native listener
 * and then connects one static delegate. Native callbacks arrive with the native pointer, which a
 * static dictionary of weak handles maps back to the instance. The instance's virtual
 * focusStateChanged then runs. Dispose frees an owned native listener and removes its entry, and
 * the finalizer calls Dispose as a fallback.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using CameraFeatures;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
	public partial class IFocusStateChangedListenerProxy : IDisposable
	{
        public delegate void SwigDelegateIFocusStateChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);

        private HandleRef swigCPtr;
        protected bool swigCMemOwn;
        /// <summary>
        /// Because it is static, this single delegate serves every instance and is never collected
        /// while native code may still call it.
        /// </summary>
        private static IFocusStateChangedListenerProxy.SwigDelegateIFocusStateChangedListenerProxy_0 swigDelegate0 = new IFocusStateChangedListenerProxy.SwigDelegateIFocusStateChangedListenerProxy_0(IFocusStateChangedListenerProxy.SwigDirectorfocusStateChanged);
        private global::System.Runtime.InteropServices.GCHandle swigGCHandle;
        private static System.Type[] swigMethodTypes0 = new System.Type[]
		{
			typeof(FocusStateChangedEventProxy)
		};

        /// <summary>
        /// Reads and writes take a lock on the dictionary, because callbacks and disposal may run
        /// on different threads.
        /// </summary>
        private static Dictionary<IntPtr, GCHandle> handleMap = new Dictionary<IntPtr, GCHandle>();
        internal IFocusStateChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn)
		{
			this.swigCMemOwn = cMemoryOwn;
			this.swigCPtr = new HandleRef(this, cPtr);
		}

		internal static HandleRef GetCPtr(IFocusStateChangedListenerProxy obj)
		{
			// A null listener maps to a zero pointer rather than throwing.
			return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
		}

		~IFocusStateChangedListenerProxy()
		{
			this.Dispose();
		}

		public virtual void Dispose()
		{
			lock (this)
			{
				// A zero pointer means the wrapper is already disposed, so no native call is made.
				if (!(this.swigCPtr.Handle == IntPtr.Zero))
				{
					if (this.swigCMemOwn)
					{
						this.swigCMemOwn = false;
						NativeMethods.delete_IFocusStateChangedListenerProxy(this.swigCPtr);
						this.RemoveHandle();
					}
					this.swigCPtr = new HandleRef(null, IntPtr.Zero);
				}
				// Suppressing finalization stops the finalizer from repeating this work on an
				// object already disposed.
				GC.SuppressFinalize(this);
			}
		}

		public override bool Equals(object obj)
		{
			// Equality depends only on the native pointer, so two wrappers of the same native
			// listener compare equal.
			return obj is IFocusStateChangedListenerProxy && this.swigCPtr.Handle == ((IFocusStateChangedListenerProxy)obj).swigCPtr.Handle;
		}

		public override int GetHashCode()
		{
			return (int)this.swigCPtr.Handle.ToInt64();
		}

		public virtual void focusStateChanged(FocusStateChangedEventProxy arg0)
		{
			// This base version calls back into the native listener; subclasses override it to
			// receive events.
			NativeMethods.IFocusStateChangedListenerProxy_focusStateChanged(this.swigCPtr, FocusStateChangedEventProxy.GetHandle(arg0));
			if (NativeMethods.ErrorState.Pending)
			{
				throw NativeMethods.ErrorState.Retrieve();
			}
		}

        public IFocusStateChangedListenerProxy()
            : this(NativeMethods.new_IFocusStateChangedListenerProxy(), true)
        {
            if (NativeMethods.ErrorState.Pending)
            {
                throw NativeMethods.ErrorState.Retrieve();
            }
            this.SwigDirectorConnect();
        }

		private void SwigDirectorConnect()
		{
			// The weak handle lets the instance be collected even while it is registered.
			this.swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
			// Registration depends on this check; native events for an unregistered pointer find
			// no dictionary entry and are skipped.
			if (SwigDerivedClassHasMethod("focusStateChanged", IFocusStateChangedListenerProxy.swigMethodTypes0))
			{
				lock (handleMap)
				{
					handleMap.Add(this.swigCPtr.Handle, this.swigGCHandle);
				}
			}
			NativeMethods.IFocusStateChangedListenerProxy_director_connect(this.swigCPtr, swigDelegate0);
		}

		private void RemoveHandle()
		{
			lock (handleMap)
			{
				// Removing a pointer that is not a key does nothing, so unregistered instances
				// dispose normally.
				handleMap.Remove(this.swigCPtr.Handle);
			}
		}

		private static void SwigDirectorfocusStateChanged(IntPtr intPtr, IntPtr arg0)
		{
			GCHandle target;
			lock (handleMap)
			{
				// If the instance has been collected, Target is null and the event is dropped. The
				// event wrapper does not own its native pointer, so the native side keeps control
				// of that event.
				if (!handleMap.TryGetValue(intPtr, out target)) return;
			}
			((IFocusStateChangedListenerProxy)target.Target)?.focusStateChanged(new FocusStateChangedEventProxy(arg0, false));
		}
	}
}
