/*
 * Wraps a native geoid undulation observation as a subclass of IGNSSObservationProxy. The base
 * receives an upcast pointer, and this class keeps its own pointer for the calls it adds. Dispose
 * releases this class's pointer before calling the base Dispose, and getDeviation reads a value
 * from native code and rethrows any native error left pending.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public class IGeoidUndulationObservationProxy : IGNSSObservationProxy
    {
        private HandleRef swigCPtr;
        /// <summary>
        /// The base gets the upcast address, which can differ from cPtr, so each level calls native
        /// code with the pointer matching its own type.
        /// </summary>
        internal IGeoidUndulationObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IGeoidUndulationObservationProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            this.swigCPtr = new HandleRef(this, cPtr);
        }
        internal static HandleRef getCPtr(IGeoidUndulationObservationProxy obj)
        {
            HandleRef result;
            if (obj != null)
            {
                result = obj.swigCPtr;
            }
            else
            {
                result = new HandleRef(null, IntPtr.Zero);
            }
            return result;
        }
        ~IGeoidUndulationObservationProxy()
        {
            this.Dispose();
        }
        public override void Dispose()
        {
            lock (this)
            {
                if (this.swigCPtr.Handle != IntPtr.Zero)
                {
                    // Uses the ownership flag inherited from the base and clears it before
                    // deleting, so a repeated Dispose does not delete again.
                    if (this.swigCMemOwn)
                    {
                        this.swigCMemOwn = false;
                        NativeBindings.delete_IGeoidUndulationObservationProxy(this.swigCPtr);
                    }
                    this.swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
                // Runs after this level's pointer has been zeroed, inside the same lock.
                base.Dispose();
            }
        }
        public override bool Equals(object obj)
        {
            IGeoidUndulationObservationProxy other = obj as IGeoidUndulationObservationProxy;
            if (other == null)
            {
                return false;
            }
            long otherHandle = other.swigCPtr.Handle.ToInt64();
            return otherHandle == this.swigCPtr.Handle.ToInt64();
        }
        public override int GetHashCode()
        {
            return (int)this.swigCPtr.Handle.ToInt64();
        }
        public virtual double getDeviation()
        {
            double result = NativeBindings.IGeoidUndulationObservationProxy_getDeviation(this.swigCPtr);
            // A native error is recorded rather than raised, so it is checked after the call and
            // thrown here before the result is returned.
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return result;
        }
    }
}
