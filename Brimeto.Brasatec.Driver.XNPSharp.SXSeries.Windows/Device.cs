/*
 * Holds per-session and per-sensor image configuration objects with their default values, plus a
 * Queue wrapper whose Count, Enqueue and Dequeue lock on the wrapped queue's SyncRoot. SessionBase
 * and ImageSettings set all their defaults in their constructors. ImageSettings also range-checks
 * Brightness and Sharpness in their setters. SynchronizedQueue sends those three overridden
 * members to the wrapped queue under one shared lock object.
 */
using System.Collections;
using Brimeto.Types;

namespace DeviceMessages
{
    internal abstract class SessionBase
    {
        /// <summary>
        /// New sessions start with no sensor (Sensor.None), active, and a fresh ScanSettings, so
        /// Settings is never null on a new instance.
        /// </summary>
        protected SessionBase() {
            Target = Sensor.None;
            IsActive = true;
            Settings = new ScanSettings();
        }

        public Sensor Target { get; set; }
        public bool IsActive { get; set; }
        /// <summary>
        /// The private setter means only SessionBase can replace the ScanSettings object, but
        /// callers can still change its properties.
        /// </summary>
        public ScanSettings Settings { get; private set; }
        public TD64 Label { get; set; }
    }

    internal class DefaultSession : SessionBase
    {
        public DefaultSession() { }
    }

    internal class ScanSettings
    {
        public float Ratio { get; set; } = 0;
        public uint Interval { get; set; } = 0;
        public RgbColor Calibration { get; set; }
        public bool IsEnabled { get; set; } = false;
    }

    internal class ImageSettings
    {
        private TS16 brightness;
        private TU16 sharpness;
        private Phase mode;

        /// <summary>
        /// Brightness and Sharpness are set through their checked setters, and their zero defaults
        /// pass both range checks. Processing starts at 1 on all three channels.
        /// </summary>
        public ImageSettings(Sensor id) {
            Target = id;
            Brightness = (TS16)0;
            Sharpness = (TU16)0;
            Tolerance = (TD32)0.01f;
            IsEnabled = true;
            Processing = new RgbColor();
            Processing.Red = (TD32)1f;
            Processing.Green = (TD32)1f;
            Processing.Blue = (TD32)1f;
            Interval = (TU32)100;
            Mode = Phase.Phase1;
        }

        public TD32 Tolerance { get; set; }

        public bool IsEnabled { get; set; }

        public RgbColor Processing { get; set; }

        public TU32 Interval { get; set; }

        public Sensor Target { get; set; }

        public TS16 Brightness
        {
            get { return brightness; }
            set
            {
                // The range -10 to 10 is inclusive. For example 10 is stored, while 11 or -11
                // throws and leaves the previous value in place.
                if (value < -10 || value > 10)
                    throw new System.ArgumentOutOfRangeException("value", "Brightness must be between -10 and 10");
                brightness = value;
            }
        }
        public TU16 Sharpness
        {
            get { return sharpness; }
            set
            {
                // Only an upper bound is checked here, so 5 is stored and 6 throws.
                if (value > 5)
                    throw new System.ArgumentOutOfRangeException("value", "Sharpness must be between 0 and 5");
                sharpness = value;
            }
        }

        public Phase Mode { get => mode; set => mode = value; }
    }

    /// <summary>
    /// Wraps a Queue so that Count, Enqueue and Dequeue are synchronized 
    /// with the SyncRoot of the original Queue. 
    /// </summary>
    internal class SynchronizedQueue : Queue
    {
        private readonly Queue queue;
        /// <summary>
        /// This is taken from q.SyncRoot, so these locks also exclude other code that locks the
        /// same queue's SyncRoot.
        /// </summary>
        private readonly object root;

        public SynchronizedQueue(Queue q) {
            root = q.SyncRoot;
            queue = q;
        }

        public override int Count
        {
            // The read is done under the same lock as Enqueue and Dequeue, so the count never
            // reflects a half-finished change.
            get { lock (root) { return queue.Count; } }
        }
        public override void Enqueue(object v) {
            lock (root) {
                queue.Enqueue(v);
            }
        }

        public override object Dequeue() {
            lock (root) {
                return queue.Dequeue();
            }
        }
    }
}
