using System;
using System.Diagnostics.CodeAnalysis;
using System.Threading;
using Native;

namespace Brimeto.Brasatec.DriverCommon
{
    /// <summary>
    /// Helper class for dealing with asynchronous execution of functions and actions
    /// </summary>
    [SuppressMessage("ReSharper", "UnusedMember.Global")]
    public static class AsyncHelper
    {
        #region Licensing Helper Methods

        /// <summary>
        /// Executes the specified <see cref="Action" /> asynchronously.
        /// </summary>
        /// <param name="method">The method to execute.</param>
        /// <param name="callback">The method invoked after execution is completed.</param>
        /// <param name="state">The state of the method.</param>
        /// <returns>Returns an async result. An async result serves as a reference to the
        /// asynchronous execution</returns>
        public static IAsyncResult BeginMethod(Action method, AsyncCallback callback, object state)
        {
            // A null delegate is rejected here, on the caller's thread, so the failure surfaces at
            // once rather than being captured and rethrown only at EndMethod.
            if (method == null)
            {
                throw new ArgumentNullException("Method");
            }

            // The result object is created before queuing so it can be returned immediately; the
            // worker completes it later, possibly before the caller even sees it.
            var asyncResult = new AsyncResultBase(callback, state);

            // The lambda captures asyncResult and method; the pool thread runs the action and
            // always completes the result, either with null or with the thrown exception.
            ThreadPool.QueueUserWorkItem(
                s => UtilityMethods(asyncResult, method));

            // Callers must pass this same object to EndMethod, which casts it to AsyncResultBase;
            // an IAsyncResult from anywhere else fails that cast.
            return asyncResult;
        }

        /// <summary>
        /// Executes the specified <see cref="Action{T}" /> asynchronously.
        /// </summary>
        /// <typeparam name="T">The type of input parameter.</typeparam>
        /// <param name="method">The method to be executed.</param>
        /// <param name="input">The method input.</param>
        /// <param name="callback">The method invoked after execution completes.</param>
        /// <param name="state">The state of the method.</param>
        /// <returns>Returns an async result. An async result serves as a reference to the
        /// asynchronous execution.</returns>
        public static IAsyncResult BeginMethod<T>(Action<T> method, T input, AsyncCallback callback, object state)
        {
            // Only the delegate is checked; a null input is passed through unchanged and is the
            // delegate's concern.
            if (method == null)
            {
                throw new ArgumentNullException("Method");
            }

            var asyncResult = new AsyncResultBase(callback, state);

            // The input is captured by the closure, so a reference-type input is shared with the
            // caller, not copied.
            ThreadPool.QueueUserWorkItem(
                s => UtilityMethods(asyncResult, method, input));

            return asyncResult;
        }

        /// <summary>
        /// Executes the specified <see cref="Func{TResult}" /> asynchronously.
        /// </summary>
        /// <typeparam name="TResult">The type of the return of the executed method.</typeparam>
        /// <param name="method">The method to be executed.</param>
        /// <param name="callback">The method invoked after execution completes.</param>
        /// <param name="state">The state of the method.</param>
        /// <returns>Returns an async result. An async result serves as a reference to the
        /// asynchronous execution.</returns>
        public static IAsyncResult BeginMethod<TResult>(Func<TResult> method, AsyncCallback callback,
                                                        object state)
        {
            if (method == null)
            {
                throw new ArgumentNullException("Method");
            }

            // Value-returning overloads use AsyncResultWithValue so EndMethod<TResult> can read
            // the result back after waiting.
            var asynchResult = new AsyncResultWithValue<TResult>(callback, state);

            // The value returned by UtilityMethodsWithReturn is discarded here; the result reaches
            // the caller only through asynchResult.
            ThreadPool.QueueUserWorkItem(
                s => UtilityMethodsWithReturn(asynchResult, method));

            return asynchResult;
        }

        /// <summary>
        /// Executes the specified <see cref="Func{T,TResult}" /> asynchronously.
        /// </summary>
        /// <typeparam name="T">The type of the input parameter.</typeparam>
        /// <typeparam name="TResult">The type of the return object.</typeparam>
        /// <param name="method">The method to be executed.</param>
        /// <param name="input">The method input.</param>
        /// <param name="callback">The method invoked after execution completes.</param>
        /// <param name="state">The state of the method.</param>
        /// <returns>Returns an async result. An async result serves as a reference to the
        /// asynchronous execution.</returns>
        public static IAsyncResult BeginMethod<T, TResult>(Func<T, TResult> method, T input,
                                                           AsyncCallback callback, object state)
        {
            if (method == null)
            {
                throw new ArgumentNullException("method");
            }

            // TResult must match the type later given to EndMethod<TResult>, or the cast there
            // throws InvalidCastException.
            var asynchResult = new AsyncResultWithValue<TResult>(callback, state);

            ThreadPool.QueueUserWorkItem(
                s => UtilityMethodsWithReturn(asynchResult, method, input));

            return asynchResult;
        }

        /// <summary>
        /// Executes the specified <see cref="Func{T1,T2,TResult}" /> asynchronously.
        /// </summary>
        /// <typeparam name="T1">The type of the first input.</typeparam>
        /// <typeparam name="T2">The type of the second input.</typeparam>
        /// <typeparam name="TResult">The type of the return.</typeparam>
        /// <param name="method">The method to be executed.</param>
        /// <param name="input1">The first method input.</param>
        /// <param name="input2">The second method input.</param>
        /// <param name="callback">The method invoked after the execution completes.</param>
        /// <param name="state">The state of the method.</param>
        /// <returns>Returns an async result. An async result serves as a reference to the
        /// asynchronous execution.</returns>
        public static IAsyncResult BeginMethod<T1, T2, TResult>(Func<T1, T2, TResult> method,
                                                                T1 input1, T2 input2, AsyncCallback callback,
                                                                object state)
        {
            if (method == null)
            {
                throw new ArgumentNullException("Method");
            }

            // Same pattern as the one-argument overload: the result is kept on asynchResult until
            // EndMethod<TResult> reads it.
            var asynchResult = new AsyncResultWithValue<TResult>(callback, state);

            ThreadPool.QueueUserWorkItem(
                s => UtilityMethodsWithReturn(asynchResult, method, input1, input2));

            return asynchResult;
        }

        /// <summary>
        /// Executes the specified <see cref="Func{T1,T2,T3,TResult}" /> asynchronously.
        /// </summary>
        /// <typeparam name="T1">The type of the first input.</typeparam>
        /// <typeparam name="T2">The type of the second input.</typeparam>
        /// <typeparam name="T3">The type of the third input.</typeparam>
        /// <typeparam name="TResult">The type of the return.</typeparam>
        /// <param name="method">The method to be executed.</param>
        /// <param name="input1">The first method input.</param>
        /// <param name="input2">The second method input.</param>
        /// <param name="input3">The third method input.</param>
        /// <param name="callback">The method invoked after the execution completes.</param>
        /// <param name="state">The state of the method.</param>
        /// <returns>Returns an async result. An async result serves as a reference to the
        /// asynchronous execution.</returns>
        public static IAsyncResult BeginMethod<T1, T2, T3, TResult>(Func<T1, T2, T3, TResult> method,
                                                                    T1 input1, T2 input2, T3 input3,
                                                                    AsyncCallback callback, object state)
        {
            if (method == null)
            {
                throw new ArgumentNullException("Method");
            }

            // Same pattern as the one-argument overload: the result is kept on asynchResult until
            // EndMethod<TResult> reads it.
            var asynchResult = new AsyncResultWithValue<TResult>(callback, state);

            ThreadPool.QueueUserWorkItem(
                s => UtilityMethodsWithReturn(asynchResult, method, input1, input2, input3));

            return asynchResult;
        }

        /// <summary>
        /// Executes the specified <see cref="Action{T1,T2}" /> asynchronously.
        /// </summary>
        /// <typeparam name="T1">The type of the first input.</typeparam>
        /// <typeparam name="T2">The type of the second input.</typeparam>
        /// <param name="method">The method to be executed.</param>
        /// <param name="input1">The first method input.</param>
        /// <param name="input2">The second method input.</param>
        /// <param name="callback">The method invoked after the execution completes.</param>
        /// <param name="state">The state of the method.</param>
        /// <returns>Returns an async result. An async result serves as a reference to the
        /// asynchronous execution.</returns>
        public static IAsyncResult BeginMethod<T1, T2>(Action<T1, T2> method, T1 input1, T2 input2,
                                                       AsyncCallback callback, object state)
        {
            if (method == null)
            {
                throw new ArgumentNullException("method");
            }

            // Action overloads complete with no value, so the base AsyncResultBase is enough.
            var asyncResult = new AsyncResultBase(callback, state);

            ThreadPool.QueueUserWorkItem(
                s => UtilityMethods(asyncResult, method, input1, input2));

            return asyncResult;
        }

        /// <summary>
        /// Executes the specified <see cref="Action{T1,T2,T3}" /> asynchronously.
        /// </summary>
        /// <typeparam name="T1">The type of the first input.</typeparam>
        /// <typeparam name="T2">The type of the second input.</typeparam>
        /// <typeparam name="T3">The type of the third input.</typeparam>
        /// <param name="method">The method to be executed.</param>
        /// <param name="input1">The first method input.</param>
        /// <param name="input2">The second method input.</param>
        /// <param name="input3">The third method input.</param>
        /// <param name="callback">The method invoked after the execution completes.</param>
        /// <param name="state">The state of the method.</param>
        /// <returns>Returns an async result. An async result serves as a reference to the
        /// asynchronous execution.</returns>
        public static IAsyncResult BeginMethod<T1, T2, T3>(Action<T1, T2, T3> method, T1 input1, T2 input2,
                                                           T3 input3,
                                                           AsyncCallback callback, object state)
        {
            if (method == null)
            {
                throw new ArgumentNullException("Method");
            }

            // Action overloads complete with no value, so the base AsyncResultBase is enough.
            var asyncResult = new AsyncResultBase(callback, state);

            ThreadPool.QueueUserWorkItem(
                s => UtilityMethods(asyncResult, method, input1, input2, input3));

            return asyncResult;
        }

        /// <summary>
        /// Ends the execution of the <see cref="Action" />.
        /// </summary>
        /// <param name="asyncResult">The async result of the execution.</param>
        public static void EndMethod(IAsyncResult asyncResult)
        {
            if (asyncResult == null)
            {
                throw new ArgumentNullException("Async result");
            }

            // Blocks until the worker calls Complete; if the work threw, WaitForCompletion
            // rethrows that exception on this thread.
            var ar = (AsyncResultBase) asyncResult;
            // Calling this a second time does not block again, because IsCompleted is already
            // true, but it rethrows any stored exception again.
            ar.WaitForCompletion();
        }

        /// <summary>
        /// Ends the execution of the <see cref="Action" />.
        /// </summary>
        /// <typeparam name="TResult">The return that was created upon execution.</typeparam>
        /// <param name="asyncResult">The async result of the execution.</param>
        /// <returns></returns>
        public static TResult EndMethod<TResult>(IAsyncResult asyncResult)
        {
            if (asyncResult == null)
            {
                throw new ArgumentNullException("Async result");
            }

            // Passing a result from an Action overload fails this cast, since AsyncResultBase is
            // not an AsyncResultWithValue.
            var ar = (AsyncResultWithValue<TResult>) asyncResult;
            // GetResult waits first; if the work failed it throws instead of returning, so
            // default(TResult) never leaks out as a result.
            return ar.GetResult();
        }

        #endregion

        #region Helper Methods

        /// <summary>
        /// Method to execute a <see cref="Action" />. Invokes the action and sets the appropriate
        /// result on the async result.
        /// </summary>
        /// <param name="ar">The <see cref="AsyncResultBase" /> to store results in.</param>
        /// <param name="action">The <see cref="Action" /> to invoke.</param>
        private static void UtilityMethods(AsyncResultBase ar, Action action)
        {
            // Every exception is caught so the pool thread never dies unhandled and a waiter is
            // never left blocked forever.
            try
            {
                action();
            }
            catch (Exception exception)
            {
                // Complete is called outside the try block's success path, so an exception thrown
                // by the user callback inside Complete is not caught here and recorded as the
                // operation's own error.
                ar.Complete(exception, false);
                return;
            }

            // Completion is always asynchronous (false) because this runs on a pool thread, not on
            // the thread that began the call.
            ar.Complete(null, false);
        }

        /// <summary>
        /// Method to execute a <see cref="Action{T}" />. Invokes the action and sets the appropriate
        /// result on the async result.
        /// </summary>
        /// <typeparam name="T">The Type of the parameter input.</typeparam>
        /// <param name="ar">The <see cref="AsyncResultBase" /> to store results in.</param>
        /// <param name="action">The <see cref="Action" /> to invoke.</param>
        /// <param name="input">The input object for the action.</param>
        private static void UtilityMethods<T>(AsyncResultBase ar, Action<T> action, T input)
        {
            try
            {
                action(input);
            }
            catch (Exception exception)
            {
                ar.Complete(exception, false);
                return;
            }

            ar.Complete(null, false);
        }

        /// <summary>
        /// Method to execute a <see cref="Action{T1,T2}" />. Invokes the action and sets the appropriate
        /// result on the async result.
        /// </summary>
        /// <typeparam name="T1">The type of the first parameter.</typeparam>
        /// <typeparam name="T2">The type of the second parameter.</typeparam>
        /// <param name="ar">The <see cref="AsyncResultBase" /> to store results in.</param>
        /// <param name="action">The <see cref="Action" /> to invoke.</param>
        /// <param name="input1">The first input to the action.</param>
        /// <param name="input2">The second input to the action.</param>
        private static void UtilityMethods<T1, T2>(AsyncResultBase ar, Action<T1, T2> action, T1 input1,
                                                   T2 input2)
        {
            try
            {
                action(input1, input2);
            }
            catch (Exception exception)
            {
                ar.Complete(exception, false);
                return;
            }

            ar.Complete(null, false);
        }

        /// <summary>
        /// Method to execute a <see cref="Action{T1,T2,T3}" />. Invokes the action and sets the appropriate
        /// result on the async result.
        /// </summary>
        /// <typeparam name="T1">The type of the first parameter.</typeparam>
        /// <typeparam name="T2">The type of the second parameter.</typeparam>
        /// <typeparam name="T3">The type of the third parameter.</typeparam>
        /// <param name="ar">The <see cref="AsyncResultBase" /> to store results in.</param>
        /// <param name="action">The <see cref="Action" /> to invoke.</param>
        /// <param name="input1">The first input to the action.</param>
        /// <param name="input2">The second input to the action.</param>
        /// <param name="input3">The third input to the action.</param>
        private static void UtilityMethods<T1, T2, T3>(AsyncResultBase ar, Action<T1, T2, T3> action,
                                                       T1 input1, T2 input2, T3 input3)
        {
            try
            {
                action(input1, input2, input3);

                // Here Complete is inside the try; if the callback invoked by Complete throws, the
                // catch calls Complete again, and that second call throws
                // InvalidOperationException because a result can be set only once.
                ar.Complete(null, false);
            }
            catch (Exception exception)
            {
                ar.Complete(exception, false);
            }
        }

        /// <summary>
        /// Method to execute a <see cref="Func{TResult}" />. Invokes the function and sets the appropriate
        /// result on the async result.
        /// </summary>
        /// <typeparam name="TResult">The return type of the function.</typeparam>
        /// <param name="ar">The <see cref="AsyncResultWithValue{TResult}" /> to store results in.</param>
        /// <param name="method">The <see cref="Func{TResult}" /> to invoke.</param>
        /// <returns>Returns the result of the function.</returns>
        private static TResult UtilityMethodsWithReturn<TResult>(AsyncResultWithValue<TResult> ar,
                                                                 Func<TResult> method)
        {
            // Initialized to default so the return value is defined when the method throws.
            TResult result = default(TResult);
            Exception error = null;

            try
            {
                result = method();
            }
            catch (Exception ex)
            {
                error = ex;
            }

            // Chooses between the two Complete overloads: the base one records the error, the
            // derived one stores the value.
            if (error != null)
            {
                ar.Complete(error, false);
            }
            else
            {
                ar.Complete(result, false);
            }

            return result;
        }

        /// <summary>
        /// Method to execute a <see cref="Func{T,TResult}" />. Invokes the function and sets the appropriate
        /// result on the async result.
        /// </summary>
        /// <typeparam name="T">The type of the method input.</typeparam>
        /// <typeparam name="TResult">The return type of the function.</typeparam>
        /// <param name="ar">The <see cref="AsyncResultWithValue{TResult}" /> to store results in.</param>
        /// <param name="method">The <see cref="Func{TResult}" /> to invoke.</param>
        /// <param name="input">The input of the method.</param>
        /// <returns>Returns the result of the function.</returns>
        private static TResult UtilityMethodsWithReturn<T, TResult>(AsyncResultWithValue<TResult> ar,
                                                                    Func<T, TResult> method, T input)
        {
            TResult result = default(TResult);
            Exception error = null;

            try
            {
                result = method(input);
            }
            catch (Exception ex)
            {
                error = ex;
            }

            if (error != null)
            {
                ar.Complete(error, false);
            }
            else
            {
                ar.Complete(result, false);
            }

            return result;
        }

        /// <summary>
        /// Method to execute a <see cref="Func{T1,T2,TResult}" />. Invokes the function and sets the appropriate
        /// result on the async result.
        /// </summary>
        /// <typeparam name="T1">The type of the first function input.</typeparam>
        /// <typeparam name="T2">The type of the second function input.</typeparam>
        /// <typeparam name="TResult">The return type of the function.</typeparam>
        /// <param name="ar">The <see cref="AsyncResultWithValue{TResult}" /> to store results in.</param>
        /// <param name="method">The <see cref="Func{TResult}" /> to invoke.</param>
        /// <param name="input1">The first input to the function.</param>
        /// <param name="input2">The second input to the function.</param>
        /// <returns>Returns the result of the function.</returns>
        private static TResult UtilityMethodsWithReturn<T1, T2, TResult>(AsyncResultWithValue<TResult> ar,
                                                                         Func<T1, T2, TResult> method,
                                                                         T1 input1, T2 input2)
        {
            TResult result = default(TResult);

            try
            {
                result = method(input1, input2);
                // Complete runs inside the try; a throwing user callback reaches the catch, whose
                // second Complete call throws InvalidOperationException.
                ar.Complete(result, false);
            }
            catch (Exception ex)
            {
                ar.Complete(ex, false);
            }

            return result;
        }

        /// <summary>
        /// Method to execute a <see cref="Func{T1,T2,T3,TResult}" />. 
        /// Invokes the function and sets the appropriate result on the async result.
        /// </summary>
        /// <typeparam name="T1">The type of the first function input.</typeparam>
        /// <typeparam name="T2">The type of the second function input.</typeparam>
        /// <typeparam name="T3">The type of the third function input.</typeparam>
        /// <typeparam name="TResult">The return type of the function.</typeparam>
        /// <param name="ar">The <see cref="AsyncResultWithValue{TResult}" /> to store results in.</param>
        /// <param name="method">The <see cref="Func{TResult}" /> to invoke.</param>
        /// <param name="input1">The first input to the function.</param>
        /// <param name="input2">The second input to the function.</param>
        /// <param name="input3">The third input to the function.</param>
        /// <returns>Returns the result of the function.</returns>
        private static TResult UtilityMethodsWithReturn<T1, T2, T3, TResult>(AsyncResultWithValue<TResult> ar,
                                                                             Func<T1, T2, T3, TResult> method,
                                                                             T1 input1, T2 input2, T3 input3)
        {
            TResult result = default(TResult);

            try
            {
                result = method(input1, input2, input3);
                // Complete runs inside the try; a throwing user callback reaches the catch, whose
                // second Complete call throws InvalidOperationException.
                ar.Complete(result, false);
            }
            catch (Exception ex)
            {
                ar.Complete(ex, false);
            }

            return result;
        }

        #endregion
    }
}
