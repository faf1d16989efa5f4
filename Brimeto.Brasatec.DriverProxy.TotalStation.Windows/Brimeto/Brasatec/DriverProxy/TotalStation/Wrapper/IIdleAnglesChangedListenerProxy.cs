/*
 * Wraps a native idle-angles listener so .NET code can call it and can also receive its
 * notifications by subclassing and overriding onIdleAnglesChanged. The public constructor creates
 * and owns the native object, then connects it. Connecting stores a weak handle in a static map
 * keyed by the native pointer, but only if the runtime type overrides the handler, and registers
 * one shared static delegate with the native side. Native notifications enter
 * SwigDirectorCallBackMethod, which finds the handle by pointer and calls the override. Dispose
 * deletes the owned native object and removes its map entry; the finalizer calls Dispose.
 */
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
        /// The HandleRef keeps this wrapper reachable while a native call that receives it runs; it
        /// holds zero once disposed.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// True only when this wrapper created the native object and must delete it; the internal
        /// constructor lets callers pass false for a borrowed pointer.
        /// </summary>
        protected bool swigCMemOwn;
        /// <summary>
        /// Weak, so the static map never keeps a listener alive on its own.
        /// </summary>
        private GCHandle swigGCHandle;

        internal IIdleAnglesChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }

        internal static HandleRef GetCPtr(IIdleAnglesChangedListenerProxy obj) {
            // A null wrapper maps to a zero handle, so native calls receive a null pointer instead
            // of failing here.
            if (obj != null)
                return obj.swigCPtr;
            else
                return new HandleRef(null, IntPtr.Zero);
        }

        ~IIdleAnglesChangedListenerProxy() {
            Dispose();
        }

        public virtual void Dispose() {
            lock (this) {
                {
                    if (swigCPtr.Handle != IntPtr.Zero) {
                        // A non-owning wrapper skips deletion and disconnection and only forgets
                        // the pointer.
                        if (swigCMemOwn) {
                            // Cleared first, so a second Dispose, for example from the finalizer,
                            // cannot delete the native object twice.
                            swigCMemOwn = false;
                            global::TotalStationCalibration.NativeBindings.CSharp_delete_IIdleAnglesChangedListenerProxy(swigCPtr);
                            // Must run before swigCPtr is zeroed below, because the map entry is
                            // keyed by the current handle.
                            SwigDirectorDisconnect();
                        }
                        swigCPtr = new HandleRef(null, IntPtr.Zero);
                    }
                    GC.SuppressFinalize(this);
                }
            }
        }

        public override bool Equals(object obj) {
            bool equality = false;
            // Compares native pointers, so two wrappers around one native object are equal, and so
            // are any two disposed wrappers, since both hold zero.
            if (obj is IIdleAnglesChangedListenerProxy)
                equality = (((IIdleAnglesChangedListenerProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
            return equality;
        }

        public override int GetHashCode() {
            // Keeps the low 32 bits of the pointer in the default unchecked context; for example
            // 0x100000010 gives 16.
            return (int)swigCPtr.Handle.ToInt64();
        }

        public virtual void onIdleAnglesChanged(IdleAnglesChangedEventProxy idleAnglesChangedEvent) {
            // Runs only when the method is not overridden, or when an override calls the base, and
            // passes the call to the native implementation.
            global::TotalStationCalibration.NativeBindings.CSharp_IIdleAnglesChangedListenerProxy_onIdleAnglesChanged(swigCPtr, IdleAnglesChangedEventProxy.GetHandleRef(idleAnglesChangedEvent as IdleAnglesChangedEventProxy));
            // Rethrows an exception recorded by the native side during the call.
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }

        public IIdleAnglesChangedListenerProxy() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_IIdleAnglesChangedListenerProxy(), true) {
            // Checked before connecting, so a failed native construction throws before any map
            // entry is added.
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            SwigDirectorConnect();
        }

        private void SwigDirectorConnect() {
            swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
            // Maps the handle only when the runtime type overrides the handler; a plain instance
            // of this class is never called back.
            if (SwigDerivedClassHasMethod("onIdleAnglesChanged", swigMethodTypes0)) {
                {
                    bool lockTaken = false;
                    try {
                        Monitor.Enter(swigMethodMap0, ref lockTaken);
                        {
                            // Dictionary.Add throws if a live entry already uses the same native
                            // pointer.
                            swigMethodMap0.Add(swigCPtr.Handle, swigGCHandle);
                        }
                    } finally {
                        if (lockTaken) {
                            Monitor.Exit(swigMethodMap0);
                        }
                    }
                }
            }
            // Connects even when no map entry was added, so a callback for this handle then finds
            // no entry and does nothing.
            global::TotalStationCalibration.NativeBindings.CSharp_IIdleAnglesChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
        }

        private void SwigDirectorDisconnect() {
            {
                bool lockTaken = false;
                try {
                    Monitor.Enter(swigMethodMap0, ref lockTaken);
                    {
                        // Removing an absent key does nothing, so a listener that was never mapped
                        // disconnects without error.
                        swigMethodMap0.Remove(swigCPtr.Handle);
                    }
                } finally {
                    if (lockTaken) {
                        Monitor.Exit(swigMethodMap0);
                    }
                }
            }
        }

        // gets the info for a given method delegate, searching the Type hierarchy of self
        private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
            // Searches the runtime type, public and non-public instance methods, so an override in
            // a derived class is seen.
            MethodInfo[] methodInfos = GetType().GetMethods(BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public);
            MethodInfo methodInfo = null;

            for (int i = 0; i < methodInfos.Length; i++) {
                MethodInfo candidate = methodInfos[i];
                if (candidate.Name != methodName)
                    continue;
                ParameterInfo[] parameters = candidate.GetParameters();
                if (parameters != null && parameters.Length == methodTypes.Length) {
                    bool isMatch = true;
                    int j = 0;
                    while (j < parameters.Length) {
                        if (parameters[j].ParameterType != methodTypes[j]) {
                            isMatch = false;
                            break;
                        }
                        j++;
                    }
                    // Needs an exact, ordered match of parameter types; this class's own method
                    // fails the later check, because a type is not a subclass of itself.
                    if (isMatch) {
                        methodInfo = candidate;
                        break;
                    }
                }
            }
            // Succeeds only if the matching method is declared on a subclass of this class.
            return (methodInfo != null) && methodInfo.DeclaringType.IsSubclassOf(typeof(IIdleAnglesChangedListenerProxy));
        }

        /// <summary>
        /// Entry point for every native notification; intPtr selects the listener in the static
        /// map. The handler runs after the map lock is released.
        /// </summary>
        private static void SwigDirectorCallBackMethod(IntPtr intPtr, IntPtr idleAnglesChangedEvent) {
            GCHandle gch;
            {
                bool lockTaken = false;
                try {
                    Monitor.Enter(swigMethodMap0, ref lockTaken);
                    // The return still passes through finally, so the lock is released.
                    if (!swigMethodMap0.TryGetValue(intPtr, out gch))
                        return;
                } finally {
                    if (lockTaken) {
                        Monitor.Exit(swigMethodMap0);
                    }
                }
            }
            // Null once the listener has been collected, and the notification is then dropped.
            IIdleAnglesChangedListenerProxy target = gch.Target as IIdleAnglesChangedListenerProxy;
            if (target != null)
                target.onIdleAnglesChanged(new IdleAnglesChangedEventProxy(idleAnglesChangedEvent, false));
        }

        public delegate void SwigDelegateIIdleAnglesChangedListenerProxy_0(IntPtr intPtr, IntPtr idleAnglesChangedEvent);
        /// <summary>
        /// A static field keeps the delegate given to the native side reachable for as long as the
        /// class is loaded.
        /// </summary>
        private static SwigDelegateIIdleAnglesChangedListenerProxy_0 swigDelegate0 = new SwigDelegateIIdleAnglesChangedListenerProxy_0(SwigDirectorCallBackMethod);
        /// <summary>
        /// Signature that SwigDerivedClassHasMethod must find for the handler to count as
        /// overridden.
        /// </summary>
        private static Type[] swigMethodTypes0 = new Type[] { typeof(IdleAnglesChangedEventProxy) };
        /// <summary>
        /// Shared by every instance and callback thread, so each access locks the map itself.
        /// </summary>
        private static IDictionary<IntPtr, GCHandle> swigMethodMap0 = new Dictionary<IntPtr, GCHandle>();
    }
}
