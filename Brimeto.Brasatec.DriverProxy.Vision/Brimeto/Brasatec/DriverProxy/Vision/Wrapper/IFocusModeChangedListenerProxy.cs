/*
 * Wraps a native focus-mode-changed listener and lets native code call back into a managed
 * subclass. Construction creates a native object owned by this wrapper and connects one static
 * delegate shared by all instances. On each native callback, that delegate finds the managed
 * instance in a static pointer-to-weak-handle dictionary and calls its virtual focusModeChanged.
 * The entry is removed when Dispose deletes the native object.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using CameraFeatures;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
	public partial class IFocusModeChangedListenerProxy : IDisposable
	{
        /// <summary>
        /// The native callback signature: the listener's native pointer followed by the event's
        /// native pointer.
        /// </summary>
        public delegate void SwigDelegateIFocusModeChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);

        private HandleRef swigCPtr;
        protected bool swigCMemOwn;
        private static IFocusModeChangedListenerProxy.SwigDelegateIFocusModeChangedListenerProxy_0 swigDelegate0 = new IFocusModeChangedListenerProxy.SwigDelegateIFocusModeChangedListenerProxy_0(IFocusModeChangedListenerProxy.SwigDirectorfocusModeChanged);
        private global::System.Runtime.InteropServices.GCHandle swigGCHandle;
        /// <summary>
        /// The argument types for the handler check in SwigDirectorConnect; they must match the
        /// focusModeChanged parameter list.
        /// </summary>
        private static System.Type[] swigMethodTypes0 = new System.Type[]
		{
			typeof(FocusModeChangedEventProxy)
		};

        private static Dictionary<IntPtr, GCHandle> handleMap = new Dictionary<IntPtr, GCHandle>();
        /// <summary>
        /// When cMemoryOwn is false, Dispose releases the wrapper without deleting the native
        /// object.
        /// </summary>
        internal IFocusModeChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn)
		{
			this.swigCMemOwn = cMemoryOwn;
			this.swigCPtr = new HandleRef(this, cPtr);
		}

		internal static HandleRef GetCPtr(IFocusModeChangedListenerProxy obj)
		{
			return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
		}

		~IFocusModeChangedListenerProxy()
		{
			this.Dispose();
		}

		public virtual void Dispose()
		{
			// Locking the instance stops an explicit Dispose and the finalizer from both deleting
			// the native object.
			lock (this)
			{
				if (!(this.swigCPtr.Handle == IntPtr.Zero))
				{
					if (this.swigCMemOwn)
					{
						this.swigCMemOwn = false;
						NativeMethods.delete_IFocusModeChangedListenerProxy(this.swigCPtr);
						// The key is removed while swigCPtr still holds the pointer; reversing
						// these steps would try to remove a zero key instead.
						this.RemoveHandle();
					}
					this.swigCPtr = new HandleRef(null, IntPtr.Zero);
				}
				GC.SuppressFinalize(this);
			}
		}

		public override bool Equals(object obj)
		{
			return obj is IFocusModeChangedListenerProxy && this.swigCPtr.Handle == ((IFocusModeChangedListenerProxy)obj).swigCPtr.Handle;
		}

		public override int GetHashCode()
		{
			// Hash and Equals both use only the native pointer.
			return (int)this.swigCPtr.Handle.ToInt64();
		}

		public virtual void focusModeChanged(FocusModeChangedEventProxy arg0)
		{
			NativeMethods.IFocusModeChangedListenerProxy_focusModeChanged(this.swigCPtr, FocusModeChangedEventProxy.GetHandle(arg0));
			if (NativeMethods.ErrorState.Pending)
			{
				throw NativeMethods.ErrorState.Retrieve();
			}
		}

        public IFocusModeChangedListenerProxy()
            : this(NativeMethods.new_IFocusModeChangedListenerProxy(), true)
        {
            // A native construction failure throws here, before any callback is connected.
            if (NativeMethods.ErrorState.Pending)
            {
                throw NativeMethods.ErrorState.Retrieve();
            }
            this.SwigDirectorConnect();
        }

		private void SwigDirectorConnect()
		{
			this.swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
			// The map entry is added only when this check for the handler method passes; callbacks
			// for unregistered pointers are skipped.
			if (SwigDerivedClassHasMethod("focusModeChanged", IFocusModeChangedListenerProxy.swigMethodTypes0))
			{
				lock (handleMap)
				{
					// Dictionary.Add throws if this pointer is already a key.
					handleMap.Add(this.swigCPtr.Handle, this.swigGCHandle);
				}
			}
			NativeMethods.IFocusModeChangedListenerProxy_director_connect(this.swigCPtr, swigDelegate0);
		}

		private void RemoveHandle()
		{
			lock (handleMap)
			{
				handleMap.Remove(this.swigCPtr.Handle);
			}
		}

		private static void SwigDirectorfocusModeChanged(IntPtr intPtr, IntPtr arg0)
		{
			GCHandle target;
			lock (handleMap)
			{
				// A pointer with no entry returns without doing anything. The handler is called
				// after the lock is released, so other callbacks and registrations are not held up
				// while it runs.
				if (!handleMap.TryGetValue(intPtr, out target)) return;
			}
			((IFocusModeChangedListenerProxy)target.Target)?.focusModeChanged(new FocusModeChangedEventProxy(arg0, false));
		}
	}
}
