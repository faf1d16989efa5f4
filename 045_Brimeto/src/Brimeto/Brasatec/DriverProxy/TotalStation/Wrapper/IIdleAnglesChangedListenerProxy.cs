namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
    using System;
    using System.Collections.Generic;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Threading;

    /**
     * Listener interface, to receive idle angles changed event messages sent by the driver.
     */
    public class IIdleAnglesChangedListenerProxy : IDisposable {
        /// <summary>
        /// Native pointer wrapped in a HandleRef so this object stays reachable for the length of
        /// each native call that receives it.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// True only when this wrapper created the native object and must delete it; cleared before
        /// deletion so a later Dispose never deletes twice.
        /// </summary>
        protected bool swigCMemOwn;
        /// <summary>
        /// Weak handle to this object, stored in the static map so the native callback can find the
        /// managed listener without keeping it alive.
        /// </summary>
        private GCHandle swigGCHandle;

        internal IIdleAnglesChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }

        /// <summary>
        /// A null listener maps to a zero handle, which is how the native side is passed "no
        /// object".
        /// </summary>
        internal static HandleRef GetCPtr(IIdleAnglesChangedListenerProxy obj) {
            if (obj != null)
                return obj.swigCPtr;
            else
                return new HandleRef(null, IntPtr.Zero);
        }

        /// <summary>
        /// The finalizer runs the same Dispose, so a listener that is never disposed still has its
        /// native object freed once it is collected.
        /// </summary>
        ~IIdleAnglesChangedListenerProxy() {
            Dispose();
        }

        public virtual void Dispose() {
            // Locks this object so a Dispose call racing the finalizer releases the native object
            // and the map entry only once.
            lock (this) {
                {
                    if (swigCPtr.Handle != IntPtr.Zero) {
                        if (swigCMemOwn) {
                            swigCMemOwn = false;
                            global::TotalStationCalibration.NativeBindings.CSharp_delete_IIdleAnglesChangedListenerProxy(swigCPtr);
                            // Runs while swigCPtr still holds the old handle, because that handle
                            // is the key of the map entry; clearing the pointer first would leave
                            // a stale entry.
                            Swig_MethodOrigin_RemoveMethod();
                        }
                        swigCPtr = new HandleRef(null, IntPtr.Zero);
                    }
                    GC.SuppressFinalize(this);
                }
            }
        }

        /// <summary>
        /// Two wrappers are equal when they point at the same native object, even if they are
        /// different managed instances.
        /// </summary>
        public override bool Equals(object obj) {
            bool equality = false;
            if (obj is IIdleAnglesChangedListenerProxy)
                equality = (((IIdleAnglesChangedListenerProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
            return equality;
        }

        public override int GetHashCode() {
            // Truncates the pointer to 32 bits, so distinct handles may share a hash code;
            // equality still compares the full handle.
            return (int)swigCPtr.Handle.ToInt64();
        }

        /// <summary>
        /// The base version forwards to the native implementation; overrides receive driver
        /// notifications through the callback below.
        /// </summary>
        public virtual void onIdleAnglesChanged(IdleAnglesChangedEventProxy idleAnglesChangedEvent) {
            global::TotalStationCalibration.NativeBindings.CSharp_IIdleAnglesChangedListenerProxy_onIdleAnglesChanged(swigCPtr, IdleAnglesChangedEventProxy.GetHandleRef(idleAnglesChangedEvent as IdleAnglesChangedEventProxy));
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }

        public IIdleAnglesChangedListenerProxy() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_IIdleAnglesChangedListenerProxy(), true) {
            // A failure raised inside native construction is turned into a managed exception here,
            // before any callback is registered.
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            memberRefTo_onIdleAnglesChanged();
        }

        /// <summary>
        /// Registers this instance for native callbacks: store a weak handle, add a map entry only
        /// if onIdleAnglesChanged is found with the expected signature, then connect the shared
        /// static delegate.
        /// </summary>
        private void memberRefTo_onIdleAnglesChanged() {
            IIdleAnglesChangedListenerProxy swigCPtrRef;
            GCHandle swigMethodOriginHandle = GCHandle.Alloc(this, GCHandleType.Weak);
            swigCPtrRef = this;
            swigCPtrRef.swigGCHandle = swigMethodOriginHandle;
            if (Swig_MethodOrigin_SearchHierarchy("onIdleAnglesChanged", memberRefToSignature_onIdleAnglesChanged)) {
                IDictionary<IntPtr, GCHandle> gDictRef = swigGivenMethodOrigin;
                {
                    bool lockTaken_gDictRef = false;
                    try {
                        Monitor.Enter(gDictRef, ref lockTaken_gDictRef);
                        {
                            // Add throws if the same native handle is already registered.
                            swigGivenMethodOrigin.Add(swigCPtr.Handle, swigGCHandle);
                        }
                    } finally {
                        if (lockTaken_gDictRef) {
                            Monitor.Exit(gDictRef);
                        }
                    }
                }
            }
            // Connects even when no map entry was added, so a callback for this handle then finds
            // no entry and does nothing.
            global::TotalStationCalibration.NativeBindings.CSharp_IIdleAnglesChangedListenerProxy_director_connect(swigCPtr, callbackRef_memberFunction);
        }

        private void Swig_MethodOrigin_RemoveMethod() {
            IDictionary<IntPtr, GCHandle> gDictRef = swigGivenMethodOrigin;
            {
                bool lockTaken_gDictRef = false;
                try {
                    Monitor.Enter(gDictRef, ref lockTaken_gDictRef);
                    {
                        swigGivenMethodOrigin.Remove(swigCPtr.Handle);
                    }
                } finally {
                    if (lockTaken_gDictRef) {
                        Monitor.Exit(gDictRef);
                    }
                }
            }
        }

        // gets the info for a given method delegate, searching the Type hierarchy of self
        private bool Swig_MethodOrigin_SearchHierarchy(string methodName, Type[] methodTypes) {
            // Searches public and non-public instance methods, including inherited public ones, so
            // an override in a subclass is found.
            MethodInfo[] swigMInfoCopyRef = GetType().GetMethods(BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public);
            MethodInfo swigOriginRef = null;

            for (int swigCountRef = 0; swigCountRef < swigMInfoCopyRef.Length; swigCountRef++) {
                MethodInfo swigOriginInfoRef = swigMInfoCopyRef[swigCountRef];
                if (swigOriginInfoRef.Name != methodName)
                    continue;
                ParameterInfo[] swigParamsRef = swigOriginInfoRef.GetParameters();
                if (swigParamsRef != null && swigParamsRef.Length == methodTypes.Length) {
                    bool swigContinueLoopRef = true;
                    int swigCounter = 0;
                    while (swigCounter < swigParamsRef.Length) {
                        if (swigParamsRef[swigCounter].ParameterType != methodTypes[swigCounter]) {
                            swigContinueLoopRef = false;
                            break;
                        }
                        swigCounter++;
                    }
                    if (swigContinueLoopRef) {
                        swigOriginRef = swigOriginInfoRef;
                        break;
                    }
                }
            }
            // Succeeds only if the matching method is declared on a subclass of this class.
            return (swigOriginRef != null) && swigOriginRef.DeclaringType.IsSubclassOf(typeof(IIdleAnglesChangedListenerProxy));
        }

        /// <summary>
        /// Entry point for every native notification; intPtr selects the listener in the static
        /// map. The handler runs after the map lock is released.
        /// </summary>
        private static void SwigDirectorCallBackMethod(IntPtr intPtr, IntPtr idleAnglesChangedEvent) {
            GCHandle swigMethodOrigin;
            IDictionary<IntPtr, GCHandle> gDictRef = swigGivenMethodOrigin;
            {
                bool lockTaken_gDictRef = false;
                try {
                    Monitor.Enter(gDictRef, ref lockTaken_gDictRef);
                    if (!swigGivenMethodOrigin.TryGetValue(intPtr, out swigMethodOrigin))
                        return;
                } finally {
                    if (lockTaken_gDictRef) {
                        Monitor.Exit(gDictRef);
                    }
                }
            }
            IIdleAnglesChangedListenerProxy swigTargetRef = swigMethodOrigin.Target as IIdleAnglesChangedListenerProxy;
            if (swigTargetRef != null)
                swigTargetRef.onIdleAnglesChanged(new IdleAnglesChangedEventProxy(idleAnglesChangedEvent, false));
        }

        public delegate void SwigDelegateIIdleAnglesChangedListenerProxy_0(IntPtr intPtr, IntPtr idleAnglesChangedEvent);
        /// <summary>
        /// Kept in a static field so the delegate given to native code is never collected while the
        /// driver may still call it.
        /// </summary>
        private static SwigDelegateIIdleAnglesChangedListenerProxy_0 callbackRef_memberFunction = new SwigDelegateIIdleAnglesChangedListenerProxy_0(SwigDirectorCallBackMethod);
        private static Type[] memberRefToSignature_onIdleAnglesChanged = new Type[] { typeof(IdleAnglesChangedEventProxy) };
        /// <summary>
        /// Shared by all listeners of this type and guarded by locking the dictionary itself.
        /// </summary>
        private static IDictionary<IntPtr, GCHandle> swigGivenMethodOrigin = new Dictionary<IntPtr, GCHandle>();
    }
}
