/*
 * Wraps a native radio configuration object in a managed handle and releases it through a locked
 * Dispose that can run more than once; derived proxies call it last. Each instance call passes
 * swigCPtr to a NativeBindings function, then checks PendingException and rethrows whatever the
 * native side recorded, so a value is returned only when no error is pending. The static getters
 * turn a configuration into a typed view: they pass iObj's handle to the driver, wrap a nonzero
 * result in a proxy created with ownership false, and return null for a zero result. Equals and
 * GetHashCode go by the native pointer value, not by the configuration's settings.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Base wrapper for a radio configuration. The static get methods return typed views of the
    /// same configuration.
    /// </summary>
    public class IRadioConfigurationGnssProxy : global::System.IDisposable
    {
        /// <summary>
        /// Derived proxies keep a separate handle of their own type and pass an upcast pointer to
        /// this constructor, so this handle and the derived one can hold different addresses for
        /// the same native object.
        /// </summary>
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        /// <summary>
        /// When true, Dispose deletes the native object. The typed views returned by the getters
        /// below are built with false, so disposing them frees nothing.
        /// </summary>
        protected bool swigCMemOwn;

        /// <summary>
        /// A zero cPtr is accepted, and the result is a wrapper whose Dispose makes no native call.
        /// </summary>
        internal IRadioConfigurationGnssProxy(global::System.IntPtr cPtr, bool cMemoryOwn)
        {
            swigCMemOwn = cMemoryOwn;
            // The ownership flag is protected so derived proxies can clear it before their own
            // release.
            swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        /// <summary>
        /// Used by the static getters to turn iObj into a handle.
        /// </summary>
        internal static global::System.Runtime.InteropServices.HandleRef GetHandle(IRadioConfigurationGnssProxy obj)
        {
            return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
        }

        /// <summary>
        /// Dispose is virtual, so finalizing a derived object reaches the derived override first.
        /// Later calls in the finalizer chain find zeroed handles and do nothing.
        /// </summary>
        ~IRadioConfigurationGnssProxy()
        {
            Dispose();
        }

        /// <summary>
        /// Runs last in the derived Dispose chain. Its free is skipped once a subclass has cleared
        /// the ownership flag.
        /// </summary>
        public virtual void Dispose()
        {
            // The lock serializes concurrent Dispose calls on the same wrapper, so the handle
            // check and the zeroing cannot interleave.
            lock (this)
            {
                // A zero handle means the wrapper was already disposed or was built around a zero
                // pointer, and only SuppressFinalize runs.
                if (swigCPtr.Handle != global::System.IntPtr.Zero)
                {
                    if (swigCMemOwn)
                    {
                        // The flag is cleared before the delete call, so if the delete throws, a
                        // later Dispose or the finalizer will not attempt a second free.
                        swigCMemOwn = false;
                        // Example: a derived proxy built with ownership true deletes through its
                        // own binding and sets the flag to false. When its Dispose then calls this
                        // one, the flag is false and this delete is skipped.
                        global::App.Gnss.NativeBindings.delete_IRadioConfigurationGnssProxy(swigCPtr);
                    }

                    // After this, any method call on the wrapper passes a zero handle to the
                    // native side.
                    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
                }

                // After an explicit Dispose, the finalizer no longer runs for this object.
                global::System.GC.SuppressFinalize(this);
            }
        }

        public override bool Equals(object obj)
        {
            bool ret;
            // A derived proxy also passes the type test here, and its upcast base handle is the
            // value compared.
            ret = (obj == null || !(obj is IRadioConfigurationGnssProxy)) ? false : ((IRadioConfigurationGnssProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
            return ret;
        }

        public override int GetHashCode()
        {
            int ret;
            // Equal handles give equal hashes, which keeps this consistent with Equals. Example:
            // handles 0x1_0000_0010 and 0x10 both hash to 16, and Equals then tells them apart.
            ret = (int)swigCPtr.Handle.ToInt64();
            return ret;
        }

        public virtual RadioProtocolTypeProxy getRadioProtocol()
        {
            RadioProtocolTypeProxy ret;
            // The raw int is cast without validation, so a value the driver adds later appears as
            // an unnamed enum value.
            int protocol = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getRadioProtocol(swigCPtr);
            ret = (RadioProtocolTypeProxy)protocol;
            // The exception is checked after the cast; the cast cannot fail, so the ordering is
            // harmless.
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        /// <summary>
        /// Disposing the returned view only zeroes its handles, because its ownership flag is
        /// false. The native object is still released through iObj.
        /// </summary>
        public static IRadioConfigurationAirLinkSpeedProxy getAirLinkSpeed(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationAirLinkSpeedProxy ret;
            // A null argument becomes a zero handle and is handed to the driver unchanged.
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getAirLinkSpeed(IRadioConfigurationGnssProxy.GetHandle(iObj));
            // A zero result means the configuration does not support this view, and null is
            // returned. The view does not own memory and must not outlive iObj.
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationAirLinkSpeedProxy(cPtr, false);
            // If an exception is pending, the freshly built wrapper is dropped. It owns nothing,
            // so no native memory is left behind.
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public static IRadioConfigurationForwardErrorCorrectionProxy getForwardErrorCorrection(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationForwardErrorCorrectionProxy ret;
            // Same pattern for every getter: a zero pointer gives null, and any other pointer
            // gives a non-owning wrapper.
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getForwardErrorCorrection(IRadioConfigurationGnssProxy.GetHandle(iObj));
            // Each call builds a new wrapper, even when it refers to the same native view as an
            // earlier call.
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationForwardErrorCorrectionProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public static IRadioConfigurationOutputPowerProxy getOutputPower(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationOutputPowerProxy ret;
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getOutputPower(IRadioConfigurationGnssProxy.GetHandle(iObj));
            // The managed code does not check iObj's protocol first. Whether this view exists is
            // decided entirely by the driver, which answers with a zero or nonzero pointer.
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationOutputPowerProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public static IRadioConfigurationSatelProxy getSatel(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationSatelProxy ret;
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getSatel(IRadioConfigurationGnssProxy.GetHandle(iObj));
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationSatelProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public static IRadioConfigurationScramblerProxy getScrambler(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationScramblerProxy ret;
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getScrambler(IRadioConfigurationGnssProxy.GetHandle(iObj));
            // As with every getter here, the handle passed in is iObj's base handle, never a
            // derived handle.
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationScramblerProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public static IRadioConfigurationSensitivityProxy getSensitivity(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationSensitivityProxy ret;
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getSensitivity(IRadioConfigurationGnssProxy.GetHandle(iObj));
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationSensitivityProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public static IRadioConfigurationBrimetoProxy getTransparent(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationBrimetoProxy ret;
            // The method name and the returned type differ; the native call decides which view is
            // returned.
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getTransparent(IRadioConfigurationGnssProxy.GetHandle(iObj));
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationBrimetoProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public static IRadioConfigurationTransparentFSTProxy getTransparentFST(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationTransparentFSTProxy ret;
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getTransparentFST(IRadioConfigurationGnssProxy.GetHandle(iObj));
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationTransparentFSTProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public static IRadioConfigurationTrimMark2Proxy getTrimMark2(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationTrimMark2Proxy ret;
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getTrimMark2(IRadioConfigurationGnssProxy.GetHandle(iObj));
            // TrimMark2 and TrimMark3 are separate native entry points with separate result types,
            // so each must be requested on its own.
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationTrimMark2Proxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public static IRadioConfigurationTrimMark3Proxy getTrimMark3(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationTrimMark3Proxy ret;
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getTrimMark3(IRadioConfigurationGnssProxy.GetHandle(iObj));
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationTrimMark3Proxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public static IRadioConfigurationTrimTalk450SProxy getTrimTalk450s(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationTrimTalk450SProxy ret;
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getTrimTalk450s(IRadioConfigurationGnssProxy.GetHandle(iObj));
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationTrimTalk450SProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        /// <summary>
        /// Like getTrimTalk450s, this uses its own native entry point and result type. A nonzero
        /// pointer from one says nothing about the other.
        /// </summary>
        public static IRadioConfigurationTT450S_HWProxy getTT450s_hw(IRadioConfigurationGnssProxy iObj)
        {
            IRadioConfigurationTT450S_HWProxy ret;
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioConfigurationGnssProxy_getTT450s_hw(IRadioConfigurationGnssProxy.GetHandle(iObj));
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationTT450S_HWProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }
    }
}
