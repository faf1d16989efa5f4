namespace Alrinor.Sdk.Common.Internal.Extensions
{
    using System;
    using System.Threading;
    using System.Threading.Tasks;

    internal static class WaitHandleExtensions
    {
        /// <summary>
        /// Waits for the handle without blocking a thread. True when the handle was set, false when
        /// the timeout passed first. A zero timeout waits without end.
        /// </summary>
        internal static async Task<bool> WaitOneAsync(this WaitHandle handle, TimeSpan timeout, CancellationToken ct = default(CancellationToken))
        {
            var tcs = new TaskCompletionSource<bool>(TaskCreationOptions.RunContinuationsAsynchronously);
            var wait = timeout == TimeSpan.Zero ? Timeout.InfiniteTimeSpan : timeout;
            var registration = ThreadPool.RegisterWaitForSingleObject(handle, (state, timedOut) => tcs.TrySetResult(!timedOut), null, wait, true);
            try
            {
                using (ct.Register(() => tcs.TrySetCanceled()))
                {
                    return await tcs.Task.ConfigureAwait(false);
                }
            }
            finally
            {
                registration.Unregister(null);
            }
        }
    }
}
