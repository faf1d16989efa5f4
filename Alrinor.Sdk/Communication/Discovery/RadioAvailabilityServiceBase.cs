/*
 * Tracks whether one kind of Windows radio is switched on and raises AvailabilityChanged when its
 * state changes. Initialize must run first: it asks for radio access, takes the first system radio
 * of the matching kind, records its state and subscribes to its StateChanged event. From then on,
 * RadioOnStateChanged keeps _lastState current, and Available reads it. Dispose takes a lock and
 * passes the real cleanup to DoDispose at most once.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Discovery;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using NLog;
using Windows.Devices.Radios;
using RadioKind = Alrinor.Sdk.Common.Internal.Discovery.RadioKind;
using RadioState = Alrinor.Sdk.Common.Internal.Discovery.RadioState;

namespace Alrinor.Sdk.Communication.Discovery
{
    /// <summary>
    /// The base class for radio availability services. These track the state on a radio.
    /// </summary>
    internal abstract partial class RadioAvailabilityServiceBase : IRadioAvailabilityService
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        /// <summary>
        /// This keeps its default value until Initialize finds a matching radio, and it stays at
        /// that default if no radio is found.
        /// </summary>
        private RadioState _lastState;
        private Radio _radio;
        private readonly object _disposeLocker = new object();

        protected RadioAvailabilityServiceBase(RadioKind kind)
        {
            RadioKind = kind;
        }

        public bool Available => _lastState == RadioState.On;
        public RadioKind RadioKind { get; }

        public event EventHandler<AvailabilityEventArgs> AvailabilityChanged;

        public async Task Initialize()
        {
            var access = await Radio.RequestAccessAsync();

            if (access != RadioAccessStatus.Allowed)
            {
                throw new RadioAccessNotGrantedException($"{RadioKind} access not granted!");
            }

            var radios = (await Radio.GetRadiosAsync()).ToList();

            // The two kinds are compared by integer value, so this depends on the SDK's RadioKind
            // numbering lining up with Windows.Devices.Radios.RadioKind.
            _radio = radios.FirstOrDefault(radio => (int)radio.Kind == (int)RadioKind);

            if (_radio != null)
            {
                _lastState = (RadioState)_radio.State;
                _radio.StateChanged += RadioOnStateChanged;
            }
        }

        private bool IsDisposed { get; set; }

        private void RadioOnStateChanged(Radio sender, object args)
        {
            var newState = (RadioState)sender.State;

            // The event fires only on a real change of state, while the log line below is written
            // on every callback.
            if (newState != _lastState)
            {
                _lastState = newState;

                AvailabilityChanged?.Invoke(this, new AvailabilityEventArgs(RadioKind, _lastState));
            }

            Logger.Info($"{RadioKind} state changed -- {newState}");
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Performs the actual dispose for the object.
        /// </summary>
        /// <param name="isDisposing">if set to <c>true</c> [is disposing].</param>
        protected virtual void Dispose(bool isDisposing)
        {
            lock (_disposeLocker)
            {
                try
                {
                    // A call with isDisposing false skips DoDispose, yet the finally block still
                    // marks the object as disposed.
                    if (IsDisposed || !isDisposing)
                    {
                        return;
                    }

                    DoDispose();
                }
                finally
                {
                    // This is set even when DoDispose throws, so later Dispose calls return
                    // without trying the cleanup again.
                    IsDisposed = true;
                }
            }
        }
    }
}
