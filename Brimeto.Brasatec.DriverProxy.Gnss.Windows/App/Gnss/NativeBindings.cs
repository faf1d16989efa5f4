/*
 * Carries errors and strings from the native GNSS library back into managed code. Nested classes
 * hand delegates to the native side from their static constructors. When native code reports a
 * failure, it calls one of these delegates, which builds the matching .NET exception and stores it
 * in PendingException instead of throwing across the native boundary. Wrappers such as the XFill
 * state-update proxies check HasPendingException right after each native call and throw what
 * TakePendingException returns. Errors reported before that check are chained: earlier ones become
 * inner exceptions, or text in the message for the argument-null and out-of-range kinds.
 */
namespace App.Gnss
{
    internal partial class NativeBindings
    {
        public NativeBindings()
        {
        }

        /// <summary>
        /// Maps native error kinds onto .NET exception types: eleven handlers take only a message,
        /// and three also take a parameter name.
        /// </summary>
        protected class ExceptionCallbacks
        {
            public delegate void ExceptionHandler(string message);

            public delegate void ArgumentExceptionHandler(string message, string paramName);

            /// <summary>
            /// The native side receives the eleven message-only handlers in this fixed parameter
            /// order, so the static constructor must pass them in the same order.
            /// </summary>
            [System.Runtime.InteropServices.DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint = "SWIGRegisterExceptionCallbacks_BrimetoBrasatecGnss")]
            public static extern void SWIGRegisterExceptionCallbacks_BrimetoBrasatecGnss(ExceptionHandler applicationDelegate, ExceptionHandler arithmeticDelegate, ExceptionHandler divideByZeroDelegate, ExceptionHandler indexOutOfRangeDelegate, ExceptionHandler invalidCastDelegate, ExceptionHandler invalidOperationDelegate, ExceptionHandler ioDelegate, ExceptionHandler nullReferenceDelegate, ExceptionHandler outOfMemoryDelegate, ExceptionHandler overflowDelegate, ExceptionHandler systemExceptionDelegate);

            [System.Runtime.InteropServices.DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint = "SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecGnss")]
            public static extern void SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecGnss(ArgumentExceptionHandler argumentDelegate, ArgumentExceptionHandler argumentNullDelegate, ArgumentExceptionHandler argumentOutOfRangeDelegate);

            /// <summary>
            /// Each delegate is held in a static field so it stays referenced; the native library
            /// keeps only a function pointer, which would dangle if the garbage collector reclaimed
            /// the delegate.
            /// </summary>
            private static ExceptionHandler applicationDelegate = new ExceptionHandler(SetPendingApplicationException);

            /// <summary>
            /// Takes any exception still pending on this thread before storing the new one. This
            /// clears the slot, so SetPendingException does not hit its missed-exception check, and
            /// keeps the earlier error as InnerException. For example, an invalid-cast report
            /// followed by an application report leaves one ApplicationException whose inner
            /// exception is the InvalidCastException. The other message-only setters follow the
            /// same pattern.
            /// </summary>
            private static void SetPendingApplicationException(string message)
            {
                PendingException.SetPendingException(new System.ApplicationException(message, PendingException.TakePendingException()));
            }

            private static ExceptionHandler arithmeticDelegate = new ExceptionHandler(SetPendingArithmeticException);

            private static void SetPendingArithmeticException(string message)
            {
                PendingException.SetPendingException(new System.ArithmeticException(message, PendingException.TakePendingException()));
            }

            private static ExceptionHandler divideByZeroDelegate = new ExceptionHandler(SetPendingDivideByZeroException);

            private static void SetPendingDivideByZeroException(string message)
            {
                PendingException.SetPendingException(new System.DivideByZeroException(message, PendingException.TakePendingException()));
            }

            private static ExceptionHandler indexOutOfRangeDelegate = new ExceptionHandler(SetPendingIndexOutOfRangeException);

            private static void SetPendingIndexOutOfRangeException(string message)
            {
                PendingException.SetPendingException(new System.IndexOutOfRangeException(message, PendingException.TakePendingException()));
            }

            private static ExceptionHandler invalidCastDelegate = new ExceptionHandler(SetPendingInvalidCastException);

            private static void SetPendingInvalidCastException(string message)
            {
                PendingException.SetPendingException(new System.InvalidCastException(message, PendingException.TakePendingException()));
            }

            private static ExceptionHandler invalidOperationDelegate = new ExceptionHandler(SetPendingInvalidOperationException);

            private static void SetPendingInvalidOperationException(string message)
            {
                PendingException.SetPendingException(new System.InvalidOperationException(message, PendingException.TakePendingException()));
            }

            private static ExceptionHandler ioDelegate = new ExceptionHandler(SetPendingIOException);

            private static void SetPendingIOException(string message)
            {
                PendingException.SetPendingException(new System.IO.IOException(message, PendingException.TakePendingException()));
            }

            private static ExceptionHandler nullReferenceDelegate = new ExceptionHandler(SetPendingNullReferenceException);

            private static void SetPendingNullReferenceException(string message)
            {
                PendingException.SetPendingException(new System.NullReferenceException(message, PendingException.TakePendingException()));
            }

            private static ExceptionHandler outOfMemoryDelegate = new ExceptionHandler(SetPendingOutOfMemoryException);

            private static void SetPendingOutOfMemoryException(string message)
            {
                PendingException.SetPendingException(new System.OutOfMemoryException(message, PendingException.TakePendingException()));
            }

            private static ExceptionHandler overflowDelegate = new ExceptionHandler(SetPendingOverflowException);

            private static void SetPendingOverflowException(string message)
            {
                PendingException.SetPendingException(new System.OverflowException(message, PendingException.TakePendingException()));
            }

            private static ExceptionHandler systemDelegate = new ExceptionHandler(SetPendingSystemException);

            private static void SetPendingSystemException(string message)
            {
                PendingException.SetPendingException(new System.SystemException(message, PendingException.TakePendingException()));
            }

            private static ArgumentExceptionHandler argumentDelegate = new ArgumentExceptionHandler(SetPendingArgumentException);

            private static void SetPendingArgumentException(string message, string paramName)
            {
                PendingException.SetPendingException(new System.ArgumentException(message, paramName, PendingException.TakePendingException()));
            }

            private static ArgumentExceptionHandler argumentNullDelegate = new ArgumentExceptionHandler(SetPendingArgumentNullException);

            /// <summary>
            /// ArgumentNullException has no constructor that takes a parameter name together with
            /// an inner exception, so the earlier exception is folded into the message text
            /// instead.
            /// </summary>
            private static void SetPendingArgumentNullException(string message, string paramName)
            {
                System.Exception ex = PendingException.TakePendingException();
                if (ex != null)
                {
                    // For example, "bad value" with a pending "timeout" becomes "bad value Inner
                    // Exception: timeout"; only the earlier Message survives, not its type or
                    // stack trace.
                    message = message + " Inner Exception: " + ex.Message;
                }

                // Arguments go as (paramName, message), the order this constructor expects.
                PendingException.SetPendingException(new System.ArgumentNullException(paramName, message));
            }

            private static ArgumentExceptionHandler argumentOutOfRangeDelegate = new ArgumentExceptionHandler(SetPendingArgumentOutOfRangeException);

            /// <summary>
            /// As in the null case above, the prior exception becomes text because
            /// ArgumentOutOfRangeException lacks a constructor taking a parameter name plus an
            /// inner exception.
            /// </summary>
            private static void SetPendingArgumentOutOfRangeException(string message, string paramName)
            {
                System.Exception ex = PendingException.TakePendingException();
                if (ex != null)
                {
                    message = message + " Inner Exception: " + ex.Message;
                }

                PendingException.SetPendingException(new System.ArgumentOutOfRangeException(paramName, message));
            }

            /// <summary>
            /// Runs once, on first use of the class; static field initializers run before this
            /// body, so every delegate passed here already exists.
            /// </summary>
            static ExceptionCallbacks()
            {
                SWIGRegisterExceptionCallbacks_BrimetoBrasatecGnss(applicationDelegate, arithmeticDelegate, divideByZeroDelegate, indexOutOfRangeDelegate, invalidCastDelegate, invalidOperationDelegate, ioDelegate, nullReferenceDelegate, outOfMemoryDelegate, overflowDelegate, systemDelegate);
                SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecGnss(argumentDelegate, argumentNullDelegate, argumentOutOfRangeDelegate);
            }
        }

        /// <summary>
        /// Holds at most one exception per thread, between a native callback and the managed check
        /// that follows the call.
        /// </summary>
        public class PendingException
        {
            /// <summary>
            /// ThreadStatic gives each thread its own slot, so an error raised during one thread's
            /// native call is taken and thrown only on that thread.
            /// </summary>
            [System.ThreadStatic]
            private static System.Exception pendingException;

            /// <summary>
            /// Shared by all threads and changed only under the lock; it lets HasPendingException
            /// return false early when nothing is pending anywhere.
            /// </summary>
            private static int numExceptionsPending;

            public static bool HasPendingException
            {
                get
                {
                    bool ret = false;
                    // Both tests are needed, because another thread can make the count nonzero
                    // while this thread's own slot is empty.
                    if ((numExceptionsPending > 0) && (pendingException != null)) ret = true;
                    return ret;
                }
            }

            /// <summary>
            /// Refuses to overwrite. If this thread's slot is still full, the earlier exception was
            /// never taken, so an ApplicationException naming it is thrown with the new one as
            /// inner exception, and the slot keeps the earlier one.
            /// </summary>
            public static void SetPendingException(System.Exception e)
            {
                if (pendingException != null)
                {
                    throw new System.ApplicationException("FATAL: An earlier pending exception from unmanaged code was missed and thus not thrown (" + pendingException.ToString() + ")", e);
                }

                // The lock guards only the shared counter; the thread-static slot needs none.
                lock (typeof (NativeBindings))
                {
                    pendingException = e;
                    ++numExceptionsPending;
                }
            }

            /// <summary>
            /// Returns null when this thread has nothing pending. Otherwise it hands over the
            /// exception, empties the slot and lowers the shared count by one, so each stored
            /// exception is returned once.
            /// </summary>
            public static System.Exception TakePendingException()
            {
                System.Exception ret = null;

                if (numExceptionsPending > 0 && pendingException != null)
                {
                    ret = pendingException;
                    pendingException = null;
                    lock (typeof (NativeBindings))
                    {
                        --numExceptionsPending;
                    }
                }

                return ret;
            }
        }

        /// <summary>
        /// Gives native code a way to turn a C string into a managed string; the marshaller
        /// converts the argument on entry, so CreateString only returns it.
        /// </summary>
        protected class StringCallbacks
        {
            public delegate string StringCallback(string message);

            [System.Runtime.InteropServices.DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint = "SWIGRegisterStringCallback_BrimetoBrasatecGnss")]
            public static extern void SWIGRegisterStringCallback_BrimetoBrasatecGnss(StringCallback stringDelegate);

            private static StringCallback stringDelegate = new StringCallback(CreateString);

            private static string CreateString(string cString)
            {
                return cString;
            }

            static StringCallbacks()
            {
                SWIGRegisterStringCallback_BrimetoBrasatecGnss(stringDelegate);
            }
        }

        /// <summary>
        /// Pairs a native pointer with the size given by the caller; the constructor stores both
        /// unchanged, and nothing here reads or frees the memory.
        /// </summary>
        public struct NativeArray
        {
            public NativeArray(System.IntPtr in_array, uint in_size)
            {
                this.pointer = in_array;
                this.length = in_size;
            }

            public System.IntPtr pointer;

            public System.UInt32 length;
        }

        /// <summary>
        /// Wires NTRIP setup failures from the native library into PendingException and ties this
        /// module to the common wrapper's exception helper.
        /// </summary>
        private class NtripSetupCallbacks
        {
            public delegate void NtripSetupHandler(bool hasSetupFailed, bool isAuthorizationFaulty, bool isMountpointWrong);

            [System.Runtime.InteropServices.DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint = "BrasatecNTRIPSetupExceptionRegisterCallback")]
            public static extern void BrasatecNTRIPSetupExceptionRegisterCallback(NtripSetupHandler brasatecCallback);

            private static NtripSetupHandler ntripSetupDelegate = new NtripSetupHandler(SetPendingNtripSetupException);

            private static void SetPendingNtripSetupException(bool hasSetupFailed, bool isAuthorizationFaulty, bool isMountpointWrong)
            {
                // The three flags reported by native code pass straight into NTRIPSetupException;
                // the fourth argument is always false here.
                PendingException.SetPendingException(new Brimeto.Brasatec.Interfaces.Gnss.Rtk.NTRIPSetupException(hasSetupFailed, isAuthorizationFaulty, isMountpointWrong, false));
            }

            /// <summary>
            /// Only this object's hash code is used, as a number for this module. The default
            /// object hash stays the same for the object's lifetime, and the static field keeps the
            /// object alive, so both calls below see the same value.
            /// </summary>
            private static object moduleIdentifier = new object();

            [System.Runtime.InteropServices.DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint = "SetModuleTypeIdentifier_BrimetoBrasatecGnss")]
            public static extern void SetModuleTypeIdentifier_BrimetoBrasatecGnss(int Identifier);

            static NtripSetupCallbacks()
            {
                BrasatecNTRIPSetupExceptionRegisterCallback(ntripSetupDelegate);
                // Registers this module's SetPendingException with the common helper under the
                // module number, before the same number is handed to the native library on the
                // next line.
                Brimeto.Brasatec.DriverProxy.Common.Wrapper.BrimetoBrasatecCommonPINVOKE.BrasatecExceptionHelper.AddExceptionSetter(moduleIdentifier.GetHashCode(), new Brimeto.Brasatec.DriverProxy.Common.Wrapper.BrimetoBrasatecCommonPINVOKE.BrasatecExceptionHelper.BrasatecExceptionSetDelegate(PendingException.SetPendingException));
                SetModuleTypeIdentifier_BrimetoBrasatecGnss(moduleIdentifier.GetHashCode());
            }
        }
    }
}
