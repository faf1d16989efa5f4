/*
 * Wraps a native license object in a managed class, so managed code can ask it license questions
 * and subclasses can supply the answers back to native code. Each instance holds a native pointer
 * and a flag saying whether it owns that pointer. The public query methods call native entry
 * points and rethrow any exception the native side left pending. The parameterless constructor
 * also registers the instance in six static dictionaries keyed by its native pointer and passes
 * six static delegates to native code, so native calls reach the instance's virtual methods.
 * Dispose deletes the native object only when this instance owns it, then removes those dictionary
 * entries.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
    
    using System;
    using System.Runtime.InteropServices;
    
    public class IApplicationLicenseProxy : IDisposable {
        /// <summary>
        /// Pairs the native address with this object, so the wrapper stays reachable while a native
        /// call is using it; a zero handle marks a wrapper that is disposed or was never bound.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// True when this wrapper must delete the native object. Dispose clears it before deleting,
        /// so a later call never deletes twice. Subclasses can see it.
        /// </summary>
        protected bool swigCMemOwn;
        /// <summary>
        /// Weak handle to this object; the same handle is stored in every journal entry made in
        /// SwigDirectorConnect.
        /// </summary>
        private GCHandle swigGCHandle;
        
        /// <summary>
        /// Wraps a pointer that already exists and registers no callbacks; cMemoryOwn decides
        /// whether Dispose deletes the native object.
        /// </summary>
        public IApplicationLicenseProxy(IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }
        
        /// <summary>
        /// A null wrapper yields a zero handle, so native code receives a null pointer instead of
        /// the caller hitting a NullReferenceException here.
        /// </summary>
        public static HandleRef getCPtr(IApplicationLicenseProxy obj) {
            return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
        }
        
        /// <summary>
        /// Deletes the native object through Dispose when the caller never disposed the wrapper.
        /// </summary>
        ~IApplicationLicenseProxy() {
            Dispose();
        }
        
        /// <summary>
        /// Repeated calls do nothing further: after the first call the handle is zero, so later
        /// calls only suppress finalization again.
        /// </summary>
        public virtual void Dispose() {
            lock(this) {
                if (swigCPtr.Handle != IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_IApplicationLicenseProxy(swigCPtr);
                        // Must run before swigCPtr is reset on the next line, because the journal
                        // entries are keyed by the pointer that is still held here.
                        SwigDirectorDisconnect();
                    }
                    // A wrapper that does not own the object also drops its pointer here, so it
                    // stops reaching the native object without deleting it.
                    swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
            }
        }
        
        /// <summary>
        /// Equality is decided by native address, so two distinct wrappers around the same native
        /// object compare equal. For example, two wrappers holding 0x1000 give true; an argument
        /// that is not this type gives false.
        /// </summary>
        public override bool Equals(object obj) {
            bool result = false;
            IApplicationLicenseProxy rhs = obj as IApplicationLicenseProxy;
            if (rhs != null)
                result = (swigCPtr.Handle.ToInt64() == ((IApplicationLicenseProxy)obj).swigCPtr.Handle.ToInt64());
            return result;
        }
        
        /// <summary>
        /// Cuts the address down to an int; equal addresses still give equal hashes, which keeps
        /// this consistent with Equals.
        /// </summary>
        public override int GetHashCode() {
            return (int)swigCPtr.Handle.ToInt64();
        }
        
        /// <summary>
        /// Each query follows the same pattern: call native, check the pending-exception flag, and
        /// throw that exception in managed code before returning. Because the method is virtual, a
        /// subclass override is also what the callbacks invoke.
        /// </summary>
        public virtual string getApplicationId() {
            string ret = BrimetoBrasatecCommonPINVOKE.IApplicationLicenseProxy_getApplicationId(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
        
        public virtual string getHostSerialNumber() {
            string ret = BrimetoBrasatecCommonPINVOKE.IApplicationLicenseProxy_getHostSerialNumber(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
        
        public virtual bool isSensorDriverAllowed(string sensorModel) {
            // sensorModel is passed to native code as a string; the answer comes back as a bool.
            bool ret = BrimetoBrasatecCommonPINVOKE.IApplicationLicenseProxy_isSensorDriverAllowed(swigCPtr, sensorModel);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
        
        public virtual bool isGNSSAdvancedAllowed() {
            bool ret = BrimetoBrasatecCommonPINVOKE.IApplicationLicenseProxy_isGNSSAdvancedAllowed(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
        
        public virtual bool isTotalStationAdvancedAllowed() {
            bool ret = BrimetoBrasatecCommonPINVOKE.IApplicationLicenseProxy_isTotalStationAdvancedAllowed(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
        
        public virtual LicenseTypeProxy getLicenseType() {
            // Native code returns an int that is cast to the enum; a value with no named member
            // passes through unchanged.
            LicenseTypeProxy ret = (LicenseTypeProxy)BrimetoBrasatecCommonPINVOKE.IApplicationLicenseProxy_getLicenseType(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
        
        /// <summary>
        /// These delegates are held in static fields, so the function pointers given to native code
        /// in SwigDirectorConnect stay valid after that call returns. There is one per virtual
        /// method, shared by every instance.
        /// </summary>
        static private SwigDelegateIApplicationLicenseProxy_0 SwigDelegateIApplicationLicenseProxy_0_SI = new SwigDelegateIApplicationLicenseProxy_0(IApplicationLicenseProxy.SwigDirectoryIApplicationLicenseProxy_getApplicationId);
        static private SwigDelegateIApplicationLicenseProxy_1 SwigDelegateIApplicationLicenseProxy_1_SI = new SwigDelegateIApplicationLicenseProxy_1(IApplicationLicenseProxy.SwigDirectoryIApplicationLicenseProxy_getHostSerialNumber);
        static private SwigDelegateIApplicationLicenseProxy_2 SwigDelegateIApplicationLicenseProxy_2_SI = new SwigDelegateIApplicationLicenseProxy_2(IApplicationLicenseProxy.SwigDirectoryIApplicationLicenseProxy_isSensorDriverAllowed);
        static private SwigDelegateIApplicationLicenseProxy_3 SwigDelegateIApplicationLicenseProxy_3_SI = new SwigDelegateIApplicationLicenseProxy_3(IApplicationLicenseProxy.SwigDirectoryIApplicationLicenseProxy_isGNSSAdvancedAllowed);
        static private SwigDelegateIApplicationLicenseProxy_4 SwigDelegateIApplicationLicenseProxy_4_SI = new SwigDelegateIApplicationLicenseProxy_4(IApplicationLicenseProxy.SwigDirectoryIApplicationLicenseProxy_isTotalStationAdvancedAllowed);
        static private SwigDelegateIApplicationLicenseProxy_5 SwigDelegateIApplicationLicenseProxy_5_SI = new SwigDelegateIApplicationLicenseProxy_5(IApplicationLicenseProxy.SwigDirectoryIApplicationLicenseProxy_getLicenseType);
        
        /// <summary>
        /// Creates a native object that this wrapper owns. The exception check comes before
        /// SwigDirectorConnect, so a failed creation throws before any journal entry is added.
        /// </summary>
        public IApplicationLicenseProxy() : this(BrimetoBrasatecCommonPINVOKE.new_IApplicationLicenseProxy(), true) {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            SwigDirectorConnect();
        }
        
        /// <summary>
        /// The weak handle does not keep the wrapper alive, so native code holding the pointer
        /// cannot stop it from being collected. All six delegates are passed at the end, whatever
        /// the checks return.
        /// </summary>
        private void SwigDirectorConnect() {
          GCHandle gch = GCHandle.Alloc(this, GCHandleType.Weak);
          swigGCHandle = gch;
          // Each of the six method names exists on this class, so every check finds a match and
          // returns true, and every journal gets an entry for this instance.
          if (SwigDerivedClassHasMethod("getApplicationId", swigMethodTypes0)) 
            lock(SwigDelegateIApplicationLicenseProxy_0_directors_journal) {
              // Dictionary.Add throws if this native pointer is already registered in the journal.
              SwigDelegateIApplicationLicenseProxy_0_directors_journal.Add(swigCPtr.Handle, gch);
            }
          if (SwigDerivedClassHasMethod("getHostSerialNumber", swigMethodTypes1)) 
            lock(SwigDelegateIApplicationLicenseProxy_1_directors_journal) {
              SwigDelegateIApplicationLicenseProxy_1_directors_journal.Add(swigCPtr.Handle, gch);
            }
          if (SwigDerivedClassHasMethod("isSensorDriverAllowed", swigMethodTypes2)) 
            lock(SwigDelegateIApplicationLicenseProxy_2_directors_journal) {
              SwigDelegateIApplicationLicenseProxy_2_directors_journal.Add(swigCPtr.Handle, gch);
            }
          if (SwigDerivedClassHasMethod("isGNSSAdvancedAllowed", swigMethodTypes3)) 
            lock(SwigDelegateIApplicationLicenseProxy_3_directors_journal) {
              SwigDelegateIApplicationLicenseProxy_3_directors_journal.Add(swigCPtr.Handle, gch);
            }
          if (SwigDerivedClassHasMethod("isTotalStationAdvancedAllowed", swigMethodTypes4)) 
            lock(SwigDelegateIApplicationLicenseProxy_4_directors_journal) {
              SwigDelegateIApplicationLicenseProxy_4_directors_journal.Add(swigCPtr.Handle, gch);
            }
          if (SwigDerivedClassHasMethod("getLicenseType", swigMethodTypes5)) 
            lock(SwigDelegateIApplicationLicenseProxy_5_directors_journal) {
              SwigDelegateIApplicationLicenseProxy_5_directors_journal.Add(swigCPtr.Handle, gch);
            }
          // Gives native code all six callbacks for this object, in the order of the delegate
          // types 0 to 5.
          BrimetoBrasatecCommonPINVOKE.IApplicationLicenseProxy_director_connect(swigCPtr, SwigDelegateIApplicationLicenseProxy_0_SI, SwigDelegateIApplicationLicenseProxy_1_SI, SwigDelegateIApplicationLicenseProxy_2_SI, SwigDelegateIApplicationLicenseProxy_3_SI, SwigDelegateIApplicationLicenseProxy_4_SI, SwigDelegateIApplicationLicenseProxy_5_SI);
        }
        
        /// <summary>
        /// Remove returns false for a key that is missing, so clearing a journal the instance never
        /// joined does no harm.
        /// </summary>
        private void SwigDirectorDisconnect() {
          lock(SwigDelegateIApplicationLicenseProxy_0_directors_journal) {
            SwigDelegateIApplicationLicenseProxy_0_directors_journal.Remove(swigCPtr.Handle);
          }
          lock(SwigDelegateIApplicationLicenseProxy_1_directors_journal) {
            SwigDelegateIApplicationLicenseProxy_1_directors_journal.Remove(swigCPtr.Handle);
          }
          lock(SwigDelegateIApplicationLicenseProxy_2_directors_journal) {
            SwigDelegateIApplicationLicenseProxy_2_directors_journal.Remove(swigCPtr.Handle);
          }
          lock(SwigDelegateIApplicationLicenseProxy_3_directors_journal) {
            SwigDelegateIApplicationLicenseProxy_3_directors_journal.Remove(swigCPtr.Handle);
          }
          lock(SwigDelegateIApplicationLicenseProxy_4_directors_journal) {
            SwigDelegateIApplicationLicenseProxy_4_directors_journal.Remove(swigCPtr.Handle);
          }
          lock(SwigDelegateIApplicationLicenseProxy_5_directors_journal) {
            SwigDelegateIApplicationLicenseProxy_5_directors_journal.Remove(swigCPtr.Handle);
          }
        }
        
        /// <summary>
        /// Scans the public and non-public instance methods of the runtime type for the given name
        /// with exactly these parameter types; the first match wins.
        /// </summary>
        private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
          System.Reflection.MethodInfo methodInfo = null;
          System.Reflection.MethodInfo[] methods = GetType().GetMethods(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
          // The loop ends as soon as a match is stored, because methodInfo is then no longer null.
          for (int i = 0; (i < methods.Length) && (methodInfo == null); i++) {
            if (methods[i].Name == methodName) {
              System.Reflection.ParameterInfo[] parameters = methods[i].GetParameters();
              if (parameters != null && parameters.Length == methodTypes.Length) {
                bool equal = true;
                for (int j = 0; j < parameters.Length; j++) {
                  // Parameter types must match exactly: a string parameter does not match a
                  // parameter declared as object.
                  if (parameters[j].ParameterType != methodTypes[j]) {
                    equal = false;
                    break;
                  }
                }
                if (equal) {
                  methodInfo = methods[i];
                }
              }
            }
          }
          if (methodInfo != null) {
            // A match is declared by this class or a subclass, and both pass IsAssignableFrom, so
            // any match returns true.
            return typeof(IApplicationLicenseProxy).IsAssignableFrom(methodInfo.DeclaringType);
          }
          return false;
        }
        
        /// <summary>
        /// Each delegate has its virtual method's signature with the native pointer added in front;
        /// the license-type enum is carried as an int.
        /// </summary>
        public delegate string SwigDelegateIApplicationLicenseProxy_0(IntPtr intPtr);
        public delegate string SwigDelegateIApplicationLicenseProxy_1(IntPtr intPtr);
        public delegate bool SwigDelegateIApplicationLicenseProxy_2(IntPtr intPtr, string sensorModel);
        public delegate bool SwigDelegateIApplicationLicenseProxy_3(IntPtr intPtr);
        public delegate bool SwigDelegateIApplicationLicenseProxy_4(IntPtr intPtr);
        public delegate int SwigDelegateIApplicationLicenseProxy_5(IntPtr intPtr);
        /// <summary>
        /// An empty array matches only a parameterless overload.
        /// </summary>
        static private Type[] swigMethodTypes0 = new Type[] { };
        /// <summary>
        /// Each journal maps a native pointer to the weak handle of its wrapper. The journals are
        /// static and shared by all instances, and each is locked on every use.
        /// </summary>
        static private System.Collections.Generic.Dictionary<IntPtr, GCHandle> SwigDelegateIApplicationLicenseProxy_0_directors_journal = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
        /// <summary>
        /// Native code calls in here with its own pointer. The wrapper is looked up and its virtual
        /// method called, so an override runs. The lock is held during the call, so callbacks for
        /// this method run one at a time, and the indexer throws KeyNotFoundException for a pointer
        /// that was never registered or has been removed.
        /// </summary>
        static private string SwigDirectoryIApplicationLicenseProxy_getApplicationId(IntPtr intPtr) {
            string c_result;
            lock(SwigDelegateIApplicationLicenseProxy_0_directors_journal) {
                GCHandle gch = SwigDelegateIApplicationLicenseProxy_0_directors_journal[intPtr];   
                c_result = ((IApplicationLicenseProxy)gch.Target).getApplicationId();
            }
            return c_result;
        }
        
        static private Type[] swigMethodTypes1 = new Type[] { };
        static private System.Collections.Generic.Dictionary<IntPtr, GCHandle> SwigDelegateIApplicationLicenseProxy_1_directors_journal = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
        /// <summary>
        /// Works like the getApplicationId callback, using journal 1.
        /// </summary>
        static private string SwigDirectoryIApplicationLicenseProxy_getHostSerialNumber(IntPtr intPtr) {
            string c_result;
            lock(SwigDelegateIApplicationLicenseProxy_1_directors_journal) {
                GCHandle gch = SwigDelegateIApplicationLicenseProxy_1_directors_journal[intPtr];   
                c_result = ((IApplicationLicenseProxy)gch.Target).getHostSerialNumber();
            }
            return c_result;
        }
        
        /// <summary>
        /// The single string type selects the isSensorDriverAllowed(string) overload.
        /// </summary>
        static private Type[] swigMethodTypes2 = new Type[] { typeof(string) };
        static private System.Collections.Generic.Dictionary<IntPtr, GCHandle> SwigDelegateIApplicationLicenseProxy_2_directors_journal = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
        /// <summary>
        /// Passes the native sensorModel argument straight on to the wrapper's method.
        /// </summary>
        static private bool SwigDirectoryIApplicationLicenseProxy_isSensorDriverAllowed(IntPtr intPtr, string sensorModel) {
            bool c_result;
            lock(SwigDelegateIApplicationLicenseProxy_2_directors_journal) {
                GCHandle gch = SwigDelegateIApplicationLicenseProxy_2_directors_journal[intPtr];   
                c_result = ((IApplicationLicenseProxy)gch.Target).isSensorDriverAllowed(sensorModel);
            }
            return c_result;
        }
        
        static private Type[] swigMethodTypes3 = new Type[] { };
        static private System.Collections.Generic.Dictionary<IntPtr, GCHandle> SwigDelegateIApplicationLicenseProxy_3_directors_journal = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
        /// <summary>
        /// Works like the getApplicationId callback, using journal 3.
        /// </summary>
        static private bool SwigDirectoryIApplicationLicenseProxy_isGNSSAdvancedAllowed(IntPtr intPtr) {
            bool c_result;
            lock(SwigDelegateIApplicationLicenseProxy_3_directors_journal) {
                GCHandle gch = SwigDelegateIApplicationLicenseProxy_3_directors_journal[intPtr];   
                c_result = ((IApplicationLicenseProxy)gch.Target).isGNSSAdvancedAllowed();
            }
            return c_result;
        }
        
        static private Type[] swigMethodTypes4 = new Type[] { };
        static private System.Collections.Generic.Dictionary<IntPtr, GCHandle> SwigDelegateIApplicationLicenseProxy_4_directors_journal = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
        /// <summary>
        /// Works like the getApplicationId callback, using journal 4.
        /// </summary>
        static private bool SwigDirectoryIApplicationLicenseProxy_isTotalStationAdvancedAllowed(IntPtr intPtr) {
            bool c_result;
            lock(SwigDelegateIApplicationLicenseProxy_4_directors_journal) {
                GCHandle gch = SwigDelegateIApplicationLicenseProxy_4_directors_journal[intPtr];   
                c_result = ((IApplicationLicenseProxy)gch.Target).isTotalStationAdvancedAllowed();
            }
            return c_result;
        }
        
        static private Type[] swigMethodTypes5 = new Type[] { };
        static private System.Collections.Generic.Dictionary<IntPtr, GCHandle> SwigDelegateIApplicationLicenseProxy_5_directors_journal = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
        /// <summary>
        /// Turns the wrapper's enum result back into the int that native code expects.
        /// </summary>
        static private int SwigDirectoryIApplicationLicenseProxy_getLicenseType(IntPtr intPtr) {
            int c_result;
            lock(SwigDelegateIApplicationLicenseProxy_5_directors_journal) {
                GCHandle gch = SwigDelegateIApplicationLicenseProxy_5_directors_journal[intPtr];   
                c_result = (int)((IApplicationLicenseProxy)gch.Target).getLicenseType();
            }
            return c_result;
        }
        
    }

}
