namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper
{

    using System;
    using System.Runtime.InteropServices;

    public class SearchObservationsEventProxy : global::System.IDisposable
    {
        private HandleRef swigCPtr;
        protected bool swigCMemOwn;

        internal SearchObservationsEventProxy(global::System.IntPtr cPtr, bool cMemoryOwn)
        {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }

        internal static HandleRef GetHandleRef(SearchObservationsEventProxy obj)
        {
            if (obj != null)
            {
                return obj.swigCPtr;
            }
            return new HandleRef(null, global::System.IntPtr.Zero);
        }

        ~SearchObservationsEventProxy()
        {
            Dispose();
        }

        public virtual void Dispose()
        {
            lock (this)
            {
                if (swigCPtr.Handle != global::System.IntPtr.Zero)
                {
                    if (swigCMemOwn)
                    {
                        swigCMemOwn = false;
                        global::TotalStationCalibration.NativeBindings.CSharp_delete_SearchObservationsEventProxy(swigCPtr);
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }

        public override bool Equals(object obj)
        {
            bool equal = false;
            if (obj is SearchObservationsEventProxy)
                equal = (((SearchObservationsEventProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
            else
                return false;
            return equal;
        }

        public override int GetHashCode()
        {
            return (int)swigCPtr.Handle.ToInt64();
        }

        public SearchObservationsEventProxy(TSObservationContainerProxy observation) : this(global::TotalStationCalibration.NativeBindings.CSharp_new_SearchObservationsEventProxy(TSObservationContainerProxy.GetHandle(observation)), true)
        {
            if (!global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) { return; } throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }

        public TSObservationContainerProxy getObservation()
        {
            TSObservationContainerProxy ret = new TSObservationContainerProxy(global::TotalStationCalibration.NativeBindings.CSharp_SearchObservationsEventProxy_getObservation(swigCPtr), false);
            if (!global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) { return ret; } throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
    }
}
