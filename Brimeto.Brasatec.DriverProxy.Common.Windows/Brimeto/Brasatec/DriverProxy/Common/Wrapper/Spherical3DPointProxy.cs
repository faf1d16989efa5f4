/*
 * Wraps a native point given by a horizontal angle, a vertical angle and a slope distance. Each
 * getter and setter makes one native call and then rethrows any pending native error. The class
 * extends I3DPointProxy: the constructor hands the base an upcast form of the pointer and keeps
 * the original pointer in its own swigCPtr. The ownership flag passed to the base is swigCMemOwn,
 * which the base stores and this class reads. Disposal deletes the native point through this
 * class's own pointer, then runs the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System.Runtime.InteropServices;
    
    public class Spherical3DPointProxy : I3DPointProxy {
        /// <summary>
        /// Pointer to this class's native object, kept apart from the upcast pointer that was
        /// handed to the base constructor.
        /// </summary>
        private HandleRef swigCPtr;
        
        /// <summary>
        /// Spherical3DPointProxy_SWIGUpcast converts cPtr before the base constructor receives it;
        /// swigCPtr is set only after the base constructor has finished.
        /// </summary>
        public Spherical3DPointProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.Spherical3DPointProxy_SWIGUpcast(cPtr), cMemoryOwn) {
            swigCPtr = new HandleRef(this, cPtr);
        }
        
        public static HandleRef getCPtr(Spherical3DPointProxy obj) {
            return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
        }
        
        ~Spherical3DPointProxy() {
            Dispose();
        }
        
        public override void Dispose() {
            lock(this) {
                if(swigCPtr.Handle != global::System.IntPtr.Zero) {
                    // swigCMemOwn is inherited from the base; it is cleared here before
                    // base.Dispose runs, so the flag is already false by the time the base cleanup
                    // starts.
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_Spherical3DPointProxy(swigCPtr);
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
                // The base cleanup runs inside the same lock, after this class has zeroed its own
                // handle.
                base.Dispose();
            }
        }
        
        public override bool Equals(object obj) {
          bool equal = false;
          if (obj is Spherical3DPointProxy) {
            // Compares this class's own pointers, so equality needs both sides to be
            // Spherical3DPointProxy instances over the same native address.
            equal = (swigCPtr.Handle == ((Spherical3DPointProxy)obj).swigCPtr.Handle);
          }
          return equal;
        }

        public override int GetHashCode() {
          // On a 64-bit process the address is cut to its low 32 bits, so different points can
          // share a hash code.
          return (int)swigCPtr.Handle.ToInt64();
        }

        /// <summary>
        /// Builds an owned native point; the three values are passed to the native constructor with
        /// no range checks on this side.
        /// </summary>
        public Spherical3DPointProxy(double horizontalAngle, double verticalAngle, double slopeDistance) : this(BrimetoBrasatecCommonPINVOKE.new_Spherical3DPointProxy(horizontalAngle, verticalAngle, slopeDistance), true) {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public double getHorizontalAngle() {
            double ret = BrimetoBrasatecCommonPINVOKE.Spherical3DPointProxy_getHorizontalAngle(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public void setHorizontalAngle(double horizontalAngle) {
            BrimetoBrasatecCommonPINVOKE.Spherical3DPointProxy_setHorizontalAngle(swigCPtr, horizontalAngle);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public double getVerticalAngle() {
            double ret = BrimetoBrasatecCommonPINVOKE.Spherical3DPointProxy_getVerticalAngle(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public void setVerticalAngle(double verticalAngle) {
            BrimetoBrasatecCommonPINVOKE.Spherical3DPointProxy_setVerticalAngle(swigCPtr, verticalAngle);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public double getSlopeDistance() {
            double ret = BrimetoBrasatecCommonPINVOKE.Spherical3DPointProxy_getSlopeDistance(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public void setSlopeDistance(double slopeDistance) {
            BrimetoBrasatecCommonPINVOKE.Spherical3DPointProxy_setSlopeDistance(swigCPtr, slopeDistance);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }
    }
}
