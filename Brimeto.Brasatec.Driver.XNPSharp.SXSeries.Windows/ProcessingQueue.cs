using System;
using System.Collections.Generic;
using System.Threading;

namespace DeviceMessages
{
    /// <summary>
    /// Work items handed to a worker thread one by one (DoWork); an exception of a handler goes to
    /// WorkException. With MaxQueueSize above 0 the oldest waiting item is dropped when full.
    /// </summary>
    internal class ProcessingQueue<T>
    {
        private readonly Queue<T> items = new Queue<T>();
        private readonly object sync = new object();
        private readonly Thread worker;
        private bool busy;
        private bool stopped;

        public ProcessingQueue()
        {
            worker = new Thread(Run) { IsBackground = true, Name = "ProcessingQueue<" + typeof(T).Name + ">" };
            worker.Start();
        }

        public event EventHandler<ProcessingQueueEventArgs<T>> DoWork;

        public event EventHandler<ProcessingQueueExceptionEventArgs<T>> WorkException;

        public int MaxQueueSize { get; set; }

        public void QueueForWork(T work)
        {
            lock (sync)
            {
                if (stopped)
                    return;
                if (MaxQueueSize > 0)
                {
                    while (items.Count >= MaxQueueSize)
                        items.Dequeue();
                }
                items.Enqueue(work);
                Monitor.PulseAll(sync);
            }
        }

        public void ClearWorkItems()
        {
            lock (sync)
            {
                items.Clear();
                Monitor.PulseAll(sync);
            }
        }

        /// <summary>
        /// Waits until every queued item is done; false when the queue was stopped first.
        /// </summary>
        public bool WaitForIdle()
        {
            lock (sync)
            {
                while (!stopped && (busy || items.Count > 0))
                    Monitor.Wait(sync);
                return !stopped;
            }
        }

        public void Stop()
        {
            lock (sync)
            {
                stopped = true;
                items.Clear();
                Monitor.PulseAll(sync);
            }
        }

        private void Run()
        {
            while (true)
            {
                T work;
                lock (sync)
                {
                    while (!stopped && items.Count == 0)
                        Monitor.Wait(sync);
                    if (stopped)
                        return;
                    work = items.Dequeue();
                    busy = true;
                }
                try
                {
                    DoWork?.Invoke(this, new ProcessingQueueEventArgs<T>(work));
                }
                catch (Exception exception)
                {
                    WorkException?.Invoke(this, new ProcessingQueueExceptionEventArgs<T>(work, exception));
                }
                finally
                {
                    lock (sync)
                    {
                        busy = false;
                        Monitor.PulseAll(sync);
                    }
                }
            }
        }
    }

    internal class ProcessingQueueEventArgs<T> : EventArgs
    {
        public ProcessingQueueEventArgs(T work)
        {
            Work = work;
        }

        public T Work { get; private set; }
    }

    internal class ProcessingQueueExceptionEventArgs<T> : ProcessingQueueEventArgs<T>
    {
        public ProcessingQueueExceptionEventArgs(T work, Exception exception) : base(work)
        {
            Exception = exception;
        }

        public Exception Exception { get; private set; }
    }
}
