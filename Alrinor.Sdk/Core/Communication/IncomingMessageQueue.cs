/*
 * Runs an IMessageHandler on a background task, so callers of Enqueue never run the handler
 * themselves. The first Enqueue starts the loop under _locker, and later calls only add to the
 * concurrent queue. The loop and Dispose share _cts: cancelling it stops the polling, and Dispose
 * does its work at most once.
 */
using System;
using System.Collections.Concurrent;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Extensions;
using NLog;

namespace Alrinor.Sdk.Core.Communication
{
    internal class IncomingMessageQueue<TMessage> : IIncomingMessageQueue<TMessage> where TMessage:IMessage
    {
        readonly Logger _logger = LogManager.GetCurrentClassLogger();

        private readonly IMessageHandler<TMessage> _messageHandler;
        /// <summary>
        /// Called from the loop's catch with true as the first argument and the failure as the
        /// second.
        /// </summary>
        private readonly Action<bool, Exception> _onError;

        readonly object _locker = new object();
        readonly ConcurrentQueue<TMessage> _incomingQueue = new ConcurrentQueue<TMessage>();
        readonly CancellationTokenSource _cts = new CancellationTokenSource();
        readonly object _disposeLocker = new object();
        /// <summary>
        /// Guarded by _locker, so concurrent first calls to Enqueue still start only one loop task.
        /// </summary>
        private bool _started;

        internal IncomingMessageQueue(IMessageHandler<TMessage> messageHandler, Action<bool, Exception> onError)
        {
            _messageHandler = messageHandler;
            _onError = onError;
        }

        public void Enqueue(TMessage message)
        {
            lock (_locker)
            {
                if (!_started)
                {
                    // The same token is passed to Task.Run and to the loop, so a cancel that comes
                    // before the task runs keeps the loop from starting at all.
                    var token = _cts.Token;
                    Task.Run(() => MessageLoop(token), token);
                    _started = true;
                }
            }

            // This happens outside the lock because ConcurrentQueue is safe for concurrent use. A
            // message added here is picked up on the loop's next tick.
            _incomingQueue.Enqueue(message);
        }

        private async Task MessageLoop(CancellationToken ct)
        {
            while(!ct.IsCancellationRequested)
                try
                {
                    // Each tick takes at most one message, so 50 queued messages need at least 50
                    // delays of 10 ms, about 500 ms, to drain. A cancel during the delay throws
                    // TaskCanceledException, which the loop swallows.
                    await Task.Delay(10, ct);

                    if (_incomingQueue.TryDequeue(out TMessage result))
                    {
                        _logger.Debug($"Dequeuing {result.Data.ToUtf8String()} message from {result.Sender}");
                        _messageHandler.NewMessage(result);
                    }
                }
                catch (TaskCanceledException)
                {
                }
                catch (Exception e)
                {
                    // Failures from logging or from the handler go to _onError after passing
                    // through the logger's LogAndThrow helper.
                    _onError(true, _logger.LogAndThrow(e));
                }
        }

        private void DoDispose()
        {
            // dispose managed state (managed objects).
            if (_cts.IsCancellationRequested)
            {
            }
            else
            {
                // The token is cancelled before _cts is disposed so the loop sees the
                // cancellation. If the token was already cancelled, this step is skipped.
                _cts.Cancel();
                _cts.Dispose();
            }
        }

        private bool IsDisposed { get; set; }

        public void Dispose()
        {
            Dispose(true);

            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool isDisposing)
        {
            // http://msdn.microsoft.com/en-us/library/ff650315.aspx
            lock (_disposeLocker)
            {
                try
                {
                    if (IsDisposed || (!isDisposing))
                    {
                        return;
                    }
                    DoDispose();
                }
                finally
                {
                    // This runs in finally, so even Dispose(false), which skips the cleanup, marks
                    // the instance as disposed.
                    IsDisposed = true;
                }
            }
        }
    }
}
