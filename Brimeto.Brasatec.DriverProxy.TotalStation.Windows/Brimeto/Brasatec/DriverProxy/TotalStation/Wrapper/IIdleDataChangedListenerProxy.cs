/*
 * Does the same job as the idle-angles listener wrapper, for idle-data notifications. A derived
 * class that overrides onIdleDataChanged is connected by the public constructor: its weak handle
 * goes into a static map keyed by the native pointer, and the static delegate is handed to the
 * native side. Incoming notifications are routed through that map to the override. Dispose undoes
 * the mapping and deletes the native object when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
    using System;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using System.Threading;

    /**
     * Listener interface, to receive idle data changed event messages sent by the driver.
     */
    public partial class IIdleDataChangedListenerProxy : IDisposable {
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        /// <summary>
        /// Set from the constructor flag; only an owning wrapper deletes the native object and
        /// removes its map entry.
        /// </summary>
        protected bool swigCMemOwn;
        /// <summary>
        /// Weak handle, so registration does not stop the listener from being collected.
        /// </summary>
        private GCHandle swigGCHandle;
        internal IIdleDataChangedListenerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }
        internal static global::System.Runtime.InteropServices.HandleRef GetCPtr(IIdleDataChangedListenerProxy obj) {
            // Null yields a zero handle, which the native side receives as a null pointer.
            if (obj != null)
                return obj.swigCPtr;
            else
                return new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
        }

        ~IIdleDataChangedListenerProxy() {
            Dispose();
        }

        public virtual void Dispose() {
            lock (this) {
                if (swigCPtr.Handle != global::System.IntPtr.Zero) {
                    // Borrowed pointers are only forgotten, never deleted or unmapped.
                    if (swigCMemOwn) {
                        // Reset before deleting, so a repeated Dispose cannot delete the same
                        // native object again.
                        swigCMemOwn = false;
                        global::TotalStationCalibration.NativeBindings.CSharp_delete_IIdleDataChangedListenerProxy(swigCPtr);
                        // Called while swigCPtr still holds the handle used as the map key;
                        // zeroing it first would leave a stale entry.
                        SwigDirectorDisconnect();
                    }
                    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }

        public override bool Equals(object obj) {
            bool equality = false;
            // Equality is by native pointer only, so two wrappers of one native object compare
            // equal.
            if (obj is IIdleDataChangedListenerProxy)
                equality = (((IIdleDataChangedListenerProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
            return equality;
        }

        public override int GetHashCode() {
            // Truncates the pointer to its low 32 bits; distinct pointers can share a hash code.
            return (int)swigCPtr.Handle.ToInt64();
        }

        public virtual void onIdleDataChanged(IdleDataChangedEventProxy idleDataChangedEvent) {
            // The base implementation forwards to the native method, then surfaces any exception
            // the native side recorded.
            global::TotalStationCalibration.NativeBindings.CSharp_IIdleDataChangedListenerProxy_onIdleDataChanged(swigCPtr, IdleDataChangedEventProxy.GetHandleRef(idleDataChangedEvent as IdleDataChangedEventProxy));
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }

        public IIdleDataChangedListenerProxy() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_IIdleDataChangedListenerProxy(), true) {
            // Throws before connecting, so no map entry exists for a native object that failed to
            // construct.
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            SwigDirectorConnect();
        }

        private void SwigDirectorConnect() {
            swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
            // A non-overriding instance is connected without a map entry and so receives no
            // callbacks.
            if (SwigDerivedClassHasMethod("onIdleDataChanged", swigMethodTypes0)) {
                {
                    bool lockTaken = false;
                    try {
                        Monitor.Enter(swigMethodMap0, ref lockTaken);
                        {
                            // Throws on a duplicate key, which means another mapped listener with
                            // the same native pointer.
                            swigMethodMap0.Add(swigCPtr.Handle, swigGCHandle);
                        }
                    } finally {
                        if (lockTaken) {
                            Monitor.Exit(swigMethodMap0);
                        }
                    }
                }
            }
            global::TotalStationCalibration.NativeBindings.CSharp_IIdleDataChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
        }

        private void SwigDirectorDisconnect() {
            {
                bool lockTaken = false;
                try {
                    Monitor.Enter(swigMethodMap0, ref lockTaken);
                    {
                        swigMethodMap0.Remove(swigCPtr.Handle);
                    }
                } finally {
                    if (lockTaken) {
                        Monitor.Exit(swigMethodMap0);
                    }
                }
            }
        }

        /// <summary>
        /// Looks up the listener for the native pointer and calls its handler after the map lock is
        /// released; a handle with no entry does nothing.
        /// </summary>
        private static void SwigDirectorCallBackMethod(IntPtr intPtr, IntPtr idleDataChangedEvent) {
            GCHandle gch;
            {
                bool lockTaken = false;
                try {
                    Monitor.Enter(swigMethodMap0, ref lockTaken);
                    // Returning here still runs the finally block and releases the lock.
                    if (!swigMethodMap0.TryGetValue(intPtr, out gch))
                        return;
                } finally {
                    if (lockTaken) {
                        Monitor.Exit(swigMethodMap0);
                    }
                }
            }
            // The weak target is null once the listener is collected, so such a notification does
            // nothing.
            IIdleDataChangedListenerProxy target = gch.Target as IIdleDataChangedListenerProxy;
            if (target != null)
                target.onIdleDataChanged(new IdleDataChangedEventProxy(idleDataChangedEvent, false));
        }

        public delegate void SwigDelegateIIdleDataChangedListenerProxy_0(IntPtr intPtr, IntPtr idleDataChangedEvent);
        /// <summary>
        /// Held in a static field, so the delegate passed to native code is not collected.
        /// </summary>
        private static SwigDelegateIIdleDataChangedListenerProxy_0 swigDelegate0 = new SwigDelegateIIdleDataChangedListenerProxy_0(SwigDirectorCallBackMethod);
        private static Type[] swigMethodTypes0 = new Type[] { typeof(IdleDataChangedEventProxy) };
        /// <summary>
        /// Native pointer to weak listener handle, shared across instances and guarded by locking
        /// the map.
        /// </summary>
        private static IDictionary<IntPtr, GCHandle> swigMethodMap0 = new Dictionary<IntPtr, GCHandle>();
    }
}
