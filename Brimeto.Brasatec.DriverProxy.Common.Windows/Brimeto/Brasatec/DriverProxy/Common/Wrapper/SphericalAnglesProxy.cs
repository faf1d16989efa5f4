/*
 * Wraps a native object that holds a horizontal and a vertical angle. It can be built from two
 * angles, with no arguments, or from another instance through the native copy constructor. add
 * passes horizontal and vertical offsets to the native object, isValid returns a bool from it, and
 * invalidate calls it without returning anything. Every method makes one call into
 * BrimetoBrasatecCommonPINVOKE and then rethrows any pending native error. Disposal follows the
 * same owned-pointer pattern as the other proxies.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
    using System.Runtime.InteropServices;

    public class SphericalAnglesProxy : global::System.IDisposable {
        /// <summary>
        /// Native pointer wrapped in a HandleRef with this proxy as its wrapper; it is zeroed by
        /// Dispose.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// True only while this proxy must delete the native object; Dispose clears it before the
        /// delete, so the delete happens at most once.
        /// </summary>
        protected bool swigCMemOwn;

        public SphericalAnglesProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }

        public static HandleRef getCPtr(SphericalAnglesProxy obj) {
            return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
        }

        ~SphericalAnglesProxy() {
            Dispose();
        }

        /// <summary>
        /// The first call deletes an owned object and zeroes the handle; later calls see a zero
        /// handle and only suppress finalization.
        /// </summary>
        public virtual void Dispose() {
            lock(this) {
                if(swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_SphericalAnglesProxy(swigCPtr);
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }

        public override bool Equals(object obj) {
          bool equal = false;
          if (obj is SphericalAnglesProxy) {
            // Equality is native identity, not equal angle values: two proxies over distinct
            // native objects with the same angles compare unequal.
            equal = (swigCPtr.Handle == ((SphericalAnglesProxy)obj).swigCPtr.Handle);
          }
          return equal;
        }

        public override int GetHashCode() {
          // On a 64-bit process the address is cut to its low 32 bits, so different objects can
          // share a hash code.
          return (int)swigCPtr.Handle.ToInt64();
        }

        public void add(double horizontalOffset, double verticalOffset) {
            // Changes the native object in place and returns nothing, so the result is read back
            // through the getters.
            BrimetoBrasatecCommonPINVOKE.SphericalAnglesProxy_add(swigCPtr, horizontalOffset, verticalOffset);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public SphericalAnglesProxy(double horizontalAngle, double verticalAngle) : this(BrimetoBrasatecCommonPINVOKE.new_SphericalAnglesProxy__SWIG_0(horizontalAngle, verticalAngle), true) {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public double getHorizontalAngle() {
            double ret = BrimetoBrasatecCommonPINVOKE.SphericalAnglesProxy_getHorizontalAngle(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public double getVerticalAngle() {
            double ret = BrimetoBrasatecCommonPINVOKE.SphericalAnglesProxy_getVerticalAngle(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public bool isValid() {
            // The answer comes entirely from the native object; this wrapper keeps no state of its
            // own.
            bool ret = BrimetoBrasatecCommonPINVOKE.SphericalAnglesProxy_isValid(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public void invalidate() {
            BrimetoBrasatecCommonPINVOKE.SphericalAnglesProxy_invalidate(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        /// <summary>
        /// Uses a separate native constructor from the two-angle overload; the values it starts
        /// with are set on the native side.
        /// </summary>
        public SphericalAnglesProxy() : this(BrimetoBrasatecCommonPINVOKE.new_SphericalAnglesProxy__SWIG_1(), true) {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        /// <summary>
        /// A null argument gives the native copy constructor a zero pointer through getCPtr. The
        /// returned pointer is owned by this proxy, so its Dispose deletes only that pointer.
        /// </summary>
        public SphericalAnglesProxy(SphericalAnglesProxy copyMe) : this(BrimetoBrasatecCommonPINVOKE.new_SphericalAnglesProxy__SWIG_2(SphericalAnglesProxy.getCPtr(copyMe)), true) {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }
    }
}
