/*
 * Ties a native handle to its delete function so the handle is released by Dispose or, failing
 * that, by the finalizer.
 */
using System;

namespace RWCXWrapper
{
    public abstract class Wrapper : IDisposable
    {
        public IntPtr Ptr { get; private set; }
        private readonly Action<IntPtr> _deleteFunction;

        protected Wrapper(IntPtr intPtr, Action<IntPtr> deleteFunction)
        {
            _deleteFunction = deleteFunction;
            Ptr = intPtr;
        }

        private void ReleaseUnmanagedResources()
        {
            // Zeroing Ptr afterwards makes repeated Dispose or finalizer calls skip deletion.
            if (Ptr != IntPtr.Zero)
            {
                _deleteFunction(Ptr);
                Ptr = IntPtr.Zero;
            }
        }

        public void Dispose()
        {
            lock (this)
            {
                ReleaseUnmanagedResources();
                GC.SuppressFinalize(this);
            }
        }

        ~Wrapper()
        {
            Dispose();
        }
    }
}
