namespace CameraFeatures
{
    using System;
    using System.Collections.Generic;
    using System.Threading;

    /// <summary>
    /// Hands work items one by one to DoWork on a worker thread of its own. With MaxQueueSize above
    /// 0 the oldest waiting item is dropped when the queue is full, so a slow handler skips items
    /// instead of falling behind.
    /// </summary>
    internal class ProcessingQueue<T>
    {
        private readonly Queue<T> queue = new Queue<T>();
        private bool working;

        public event EventHandler<ProcessingQueueEventArgs<T>> DoWork;

        public int MaxQueueSize { get; set; }

        public void QueueForWork(T work)
        {
            lock (this.queue)
            {
                if (this.MaxQueueSize > 0)
                {
                    while (this.queue.Count >= this.MaxQueueSize)
                    {
                        this.queue.Dequeue();
                    }
                }

                this.queue.Enqueue(work);
                if (this.working)
                {
                    return;
                }

                this.working = true;
            }

            ThreadPool.QueueUserWorkItem(state => this.Work());
        }

        private void Work()
        {
            while (true)
            {
                T work;
                lock (this.queue)
                {
                    if (this.queue.Count == 0)
                    {
                        this.working = false;
                        return;
                    }

                    work = this.queue.Dequeue();
                }

                EventHandler<ProcessingQueueEventArgs<T>> handler = this.DoWork;
                if (handler != null)
                {
                    handler(this, new ProcessingQueueEventArgs<T>(work));
                }
            }
        }
    }

    internal class ProcessingQueueEventArgs<T> : EventArgs
    {
        public ProcessingQueueEventArgs(T work)
        {
            this.Work = work;
        }

        public T Work { get; private set; }
    }
}
