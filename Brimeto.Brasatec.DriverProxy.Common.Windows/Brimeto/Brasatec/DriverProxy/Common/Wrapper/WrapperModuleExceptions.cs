namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    using System;

    /// <summary>
    /// The delegate types of the exception callbacks that a wrapper module registers with its native
    /// library. They stand outside the generic class below, as a generic delegate cannot be marshalled.
    /// </summary>
    public class WrapperModuleExceptions
    {
        public delegate void ExceptionHandler(string message);

        public delegate void ArgumentExceptionHandler(string message, string paramName);
    }

    /// <summary>
    /// The pending-exception slot of one wrapper module (scanner, total station, vision), TModule being
    /// the module's P/Invoke class: it holds one exception per thread, raised by a native callback and
    /// thrown by the wrapper once the native call returns, and the exception callbacks that fill it.
    /// The module registers the callbacks with its own native library and names the slot as before;
    /// each module keeps its own slot and locks on its own P/Invoke class.
    /// </summary>
    public class WrapperModuleExceptions<TModule> : WrapperModuleExceptions
    {
        [ThreadStatic]
        private static Exception pendingException;

        private static int numExceptionsPending;

        protected static ExceptionHandler applicationDelegate = new ExceptionHandler(SetPendingApplicationException);
        protected static ExceptionHandler invalidOperationDelegate = new ExceptionHandler(SetPendingInvalidOperationException);
        protected static ExceptionHandler ioDelegate = new ExceptionHandler(SetPendingIOException);
        protected static ExceptionHandler systemDelegate = new ExceptionHandler(SetPendingSystemException);
        protected static ArgumentExceptionHandler argumentDelegate = new ArgumentExceptionHandler(SetPendingArgumentException);
        protected static ArgumentExceptionHandler argumentNullDelegate = new ArgumentExceptionHandler(SetPendingArgumentNullException);
        protected static ArgumentExceptionHandler argumentOutOfRangeDelegate = new ArgumentExceptionHandler(SetPendingArgumentOutOfRangeException);

        public static bool HasPendingException
        {
            get
            {
                return numExceptionsPending > 0 && pendingException != null;
            }
        }

        public static void SetPendingException(Exception e)
        {
            if (pendingException != null)
            {
                throw new ApplicationException("FATAL: An earlier pending exception from unmanaged code was missed and thus not thrown (" + pendingException.ToString() + ")", e);
            }

            lock (typeof(TModule))
            {
                pendingException = e;
                ++numExceptionsPending;
            }
        }

        public static Exception TakePendingException()
        {
            Exception ret = null;
            if (numExceptionsPending > 0 && pendingException != null)
            {
                ret = pendingException;
                pendingException = null;
                lock (typeof(TModule))
                {
                    --numExceptionsPending;
                }
            }

            return ret;
        }

        private static void SetPendingApplicationException(string message)
        {
            SetPendingException(new ApplicationException(message, TakePendingException()));
        }

        private static void SetPendingInvalidOperationException(string message)
        {
            SetPendingException(new InvalidOperationException(message, TakePendingException()));
        }

        private static void SetPendingIOException(string message)
        {
            SetPendingException(new System.IO.IOException(message, TakePendingException()));
        }

        private static void SetPendingSystemException(string message)
        {
            SetPendingException(new SystemException(message, TakePendingException()));
        }

        private static void SetPendingArgumentException(string message, string paramName)
        {
            SetPendingException(new ArgumentException(message, paramName, TakePendingException()));
        }

        private static void SetPendingArgumentNullException(string message, string paramName)
        {
            Exception ex = TakePendingException();
            if (ex != null) message = message + " Inner Exception: " + ex.Message;
            SetPendingException(new ArgumentNullException(paramName, message));
        }

        private static void SetPendingArgumentOutOfRangeException(string message, string paramName)
        {
            Exception ex = TakePendingException();
            if (ex != null) message = message + " Inner Exception: " + ex.Message;
            SetPendingException(new ArgumentOutOfRangeException(paramName, message));
        }
    }
}
