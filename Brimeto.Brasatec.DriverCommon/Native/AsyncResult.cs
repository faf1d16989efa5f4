using System;
using System.Diagnostics.CodeAnalysis;
using System.Threading;

namespace Native
{
    /// <summary>
    /// Async result for actions without a return
    /// </summary>
    [SuppressMessage(
        "ReSharper", 
        "UnusedMember.Global", 
        Justification = "Used by other classes outside of the SDK")]
    internal class AsyncResultBase : IAsyncResult
    {
        #region Defaults

        /// <summary>
        /// Unknown completion state.
        /// </summary>
        private const int StateUnknown = 0;
        /// <summary>
        /// Completing synchronously.
        /// </summary>
        private const int StateCompletingSynchronously = 1;
        /// <summary>
        /// Completed asynchronously.
        /// </summary>
        private const int StateCompletedAsynchronously = 2;

        #endregion

        #region Fields

        /// <summary>
        /// The async callback method.
        /// </summary>
        private readonly AsyncCallback _asyncCallback;
        /// <summary>
        /// The state of the async method.
        /// </summary>
        private readonly object _state;
        /// <summary>
        /// The completion state.
        /// </summary>
        private int _completionState = StateUnknown;

        /// <summary>
        /// Wait event.
        /// </summary>
        private ManualResetEvent _waitEvent;
        /// <summary>
        /// The exception.
        /// </summary>
        private Exception _exception;

        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="AsyncResultBase"/> class.
        /// </summary>
        /// <param name="asyncCallback">The asynchronous callback.</param>
        /// <param name="state">The state.</param>
        public AsyncResultBase(AsyncCallback asyncCallback, object state)
        {
            _asyncCallback = asyncCallback;
            _state = state;
        }

        #endregion

        #region Properties

        #region IAsyncResult

        /// <summary>
        /// Gets the async state object.
        /// </summary>
        /// <value>The state.</value>
        public object AsyncState
        {
            get { return _state; }
        }

        /// <summary>
        /// True if completion was synchronous.
        /// </summary>
        /// <value>True if complete, otherwise false.</value>
        public bool CompletedSynchronously
        {
            // VolatileRead gives a fresh value of the state set with Interlocked by the completing
            // thread.
            get { return Thread.VolatileRead(ref _completionState) == StateCompletingSynchronously; }
        }

        /// <summary>
        /// True if method is complete.
        /// </summary>
        /// <value>True if Complete, otherwise false.</value>
        public bool IsCompleted
        {
            // Any state other than StateUnknown counts as done, whether completed synchronously or
            // asynchronously.
            get { return Thread.VolatileRead(ref _completionState) != StateUnknown; }
        }

        /// <summary>
        /// Wait handle to wait on.
        /// </summary>
        /// <value>The wait.</value>
        public WaitHandle AsyncWaitHandle
        {
            get
            {
                // Completion is sampled before the event exists so a completion that races event
                // creation can be detected below.
                var isCompleted = IsCompleted;
                var completion = _waitEvent;

                if (completion == null)
                {
                    // The event starts signalled if the work has already finished, so a later
                    // WaitOne returns at once.
                    completion = new ManualResetEvent(isCompleted);

                    // Only one thread's event may be stored; a thread that loses the race closes
                    // its own copy and uses the winner's.
                    if (Interlocked.CompareExchange(ref _waitEvent, completion, null) != null)
                    {
                        completion.Close();
                        return _waitEvent;
                    }

                    // If completion happened after isCompleted was read but before the event was
                    // published, Complete may have seen a null event and skipped Set, so the event
                    // is set here to avoid waiting forever.
                    if (!isCompleted && IsCompleted)
                    {
                        _waitEvent.Set();
                    }
                }

                return _waitEvent;
            }
        }

        #endregion

        #endregion

        #region Methods

        #region Public

        /// <summary>
        /// Method to mark as completed.
        /// </summary>
        /// <param name="exception">The Exception.</param>
        /// <param name="completedSynchronously">True to mark as completed synchronously.</param>
        public void Complete(Exception exception, bool completedSynchronously)
        {
            _exception = exception;

            // The exchange both records completion and detects a second call; the state is
            // overwritten even when the call then throws.
            if (Interlocked.Exchange(ref _completionState,
                                     completedSynchronously
                                         ? StateCompletingSynchronously // done synchronously
                                         : StateCompletedAsynchronously // done asynchronously
                                    ) != StateUnknown)
            {
                // The exception is stored before this check, so a rejected second call still
                // replaces _exception.
                throw new InvalidOperationException("You can set a result only once");
            }

            // The event is signalled before the callback runs, so waiters can be released while
            // the callback is still executing.
            if(_waitEvent != null)
            {
                _waitEvent.Set();
            }

            if (_asyncCallback != null)
            {
                // The user callback runs on the completing thread, here a pool thread; any
                // exception it throws propagates out of Complete.
                _asyncCallback(this);
            }
        }

        #endregion

        #region Protected

        /// <summary>
        /// Method to wait until the execution has completed.
        /// </summary>
        /// <exception cref="Exception">Exception thrown by invoking the method.</exception>
        public void WaitForCompletion()
        {
            var isCompleted = IsCompleted;

            if (isCompleted == false)
            {
                // The wait handle is closed and cleared after the wait, so only one thread may
                // wait this way.
                AsyncWaitHandle.WaitOne();
                AsyncWaitHandle.Close();
                _waitEvent = null;
            }

            if (_exception != null)
            {
                // Rethrowing with throw resets the stack trace to this point.
                throw _exception;
            }
        }

        #endregion

        #endregion
    }

    /// <summary>
    /// Async result for actions with a return
    /// </summary>
    /// <typeparam name="TResult">The type of the result.</typeparam>
    [SuppressMessage(
        "ReSharper", 
        "UnusedTypeParameter", 
        Justification = "Used in other classes where the type is used.")]
    internal class AsyncResultWithValue<TResult> : AsyncResultBase
    {
        #region Fields

        /// <summary>
        /// The result.
        /// </summary>
        private TResult _result;

        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="AsyncResultWithValue{TResult}"/> class.
        /// </summary>
        /// <param name="asyncCallback">The async callback.</param>
        /// <param name="state">The state.</param>
        public AsyncResultWithValue(AsyncCallback asyncCallback, object state)
            : base(asyncCallback, state)
        {
        }

        #endregion

        #region Methods

        #region Public

        /// <summary>
        /// Method to set as completed.
        /// </summary>
        /// <param name="result">The result.</param>
        /// <param name="completedSynchronously">True if completed synchronously.</param>
        public void Complete(TResult result, bool completedSynchronously)
        {
            // Save the asynchronous operation's reult
            _result = result;

            // Tell the base class that the operation completed 
            // sucessfully (no exception) and then set the event.
            base.Complete(null, completedSynchronously);
        }

        #endregion

        #region Protected

        /// <summary>
        /// Method to retrieve the result.
        /// </summary>
        /// <returns>Result from executed method.</returns>
        public TResult GetResult()
        {
            // Waiting before reading _result ensures the value written by the worker is the one
            // returned.
            WaitForCompletion(); // Wait until operation has completed 
            return _result;  // Return the result (if above didn't throw)
        }

        #endregion

        #endregion
    }
}
