namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.NMEA
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Threading;
    using Brimeto.Brasatec.Interfaces.Gnss;
    using Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput;

    /// <summary>
    /// Used to define base class which implements the BRASATEC beta NMEA Output interface (IBrasatecNmeaOutputBeta). 
    /// </summary>
    public abstract class BrasatecNmeaOutputBetaBase : IBrasatecNmeaOutputBeta
    {
        private EventHandler<NmeaOutputEventArgs> _NmeaOutputEvent;

        /// <summary>
        /// Raised with the NmeaOutputEventArgs 'e' data argument when NMEA output occurs.
        /// </summary>
        public virtual event EventHandler<NmeaOutputEventArgs> NmeaOutputEvent
        {
            add
            {
                EventHandler<NmeaOutputEventArgs> oldHandler;
                // The add and remove accessors update the delegate without a lock: a snapshot is
                // combined with the new handler and swapped in only if the field still holds that
                // snapshot, otherwise the loop retries with the newer value.
                EventHandler<NmeaOutputEventArgs> nmeaOutputEvent = this._NmeaOutputEvent;
                do
                {
                    oldHandler = nmeaOutputEvent;
                    EventHandler<NmeaOutputEventArgs> newHandler = (EventHandler<NmeaOutputEventArgs>)Delegate.Combine(oldHandler, value);
                    nmeaOutputEvent = Interlocked.CompareExchange<EventHandler<NmeaOutputEventArgs>>(ref this._NmeaOutputEvent, newHandler, oldHandler);
                }
                while (nmeaOutputEvent != oldHandler);
            }
            remove
            {
                EventHandler<NmeaOutputEventArgs> oldHandler;
                EventHandler<NmeaOutputEventArgs> nmeaOutputEvent = this._NmeaOutputEvent;
                do
                {
                    oldHandler = nmeaOutputEvent;
                    // Removing a handler that was never added leaves the list unchanged, and the
                    // exchange still succeeds.
                    EventHandler< NmeaOutputEventArgs> newHandler = (EventHandler<NmeaOutputEventArgs>)Delegate.Remove(oldHandler, value);
                    nmeaOutputEvent = Interlocked.CompareExchange<EventHandler<NmeaOutputEventArgs>>(ref this._NmeaOutputEvent, newHandler, oldHandler);
                }
                while (nmeaOutputEvent != oldHandler);
            }
        }

        protected BrasatecNmeaOutputBetaBase()
        {
        }

        /// <summary>
        /// Determines whether particular NMEA output port is supported.
        /// </summary>
        /// <param name="nmeaOutputType">Defines which output port to be ckecked.</param>
        /// <returns>Returns whether specifice NMEA output port is supported.</returns>
        public virtual bool IsSupported(NmeaDevicePort nmeaOutputType)
        {
            // The cast to object forces a reference comparison, so an equality operator defined on
            // NmeaDevicePort cannot change this null test.
            if ((object)nmeaOutputType == null)
            {
                throw new ArgumentNullException("nmeaOutputType");
            }
            // Contains on the enumeration uses the default equality of NmeaDevicePort, so the
            // driver's list is searched on each call.
            return this.ListSupportedNmeaDevicePort().Contains<NmeaDevicePort>(nmeaOutputType);
        }

        /// <summary>
        /// List of all supported NMEA Device ports by the receiver.
        /// </summary>
        /// <returns>Returns an enumeration of NmeaDevicePort.</returns>
        public abstract IEnumerable<NmeaDevicePort> ListSupportedNmeaDevicePort();

        /// <summary>
        /// Asynchronous call to begin configuring NMEA messages and their rates and on what ports they will appear. 
        /// </summary>
        /// <param name="nmeaOutputSettings">Defined settings for the Nmea messages, rates for particular port.</param>
        /// <param name="asyncCallback">Callback function to be executed when the action is finished with the expected result.</param>
        /// <param name="state">Nullable.</param>
        /// <returns>Async result.</returns>
        public virtual IAsyncResult BeginConfigureNmeaOutput(INmeaOutputSettings nmeaOutputSettings, AsyncCallback asyncCallback, object state)
        {
            // The synchronous ConfigureNmeaOutput runs through AsyncHelper, so derived drivers
            // implement only that method and get the Begin and End pair for free.
            return AsyncHelper.BeginMethod<INmeaOutputSettings>(new Action<INmeaOutputSettings>(this.ConfigureNmeaOutput), nmeaOutputSettings, asyncCallback, state);
        }

        /// <summary>
        /// Asynchronous call to begin configuring NMEA messages and their rates and on what ports they will appear. 
        /// </summary>
        /// <param name="nmeaOutputSettings">Defined settings for the Nmea messages, rates for particular port.</param>
        /// <param name="asyncCallback">Callback function to be executed when the action is finished with the expected result.</param>
        /// <returns>Async result.</returns>
        public virtual IAsyncResult BeginConfigureNmeaOutput(INmeaOutputSettings nmeaOutputSettings, AsyncCallback asyncCallback)
        {
            return this.BeginConfigureNmeaOutput(nmeaOutputSettings, asyncCallback, null);
        }

        /// <summary>
        /// Configure NMEA messages and their rates and on what ports they will appear. 
        /// </summary>
        /// <param name="outputSettings">Defined settings for the Nmea messages, rates for particular port.</param>
        public abstract void ConfigureNmeaOutput(INmeaOutputSettings outputSettings);

        /// <summary>
        /// Creates NMEA output settings for particular Device Port -  TNmeaOutputSetting result of a generic cast.
        /// </summary>
        /// <typeparam name="TNmeaOutputSetting">Define INmeaOutputSettings to implement one of the three types of INmeaOutputSettings interface.</typeparam>
        /// <param name="nmeaOutputType">NmeaDevicePort for which output will be generated.</param>
        /// <returns>Nmea output setting for specified Device port.</returns>
        public virtual TNmeaOutputSetting CreateNmeaOutputSettings<TNmeaOutputSetting>(NmeaDevicePort<TNmeaOutputSetting> nmeaOutputType) where TNmeaOutputSetting : INmeaOutputSettings
        {
            // The typed port is converted to the plain port, and the driver's result is cast to
            // TNmeaOutputSetting; a driver returning a settings object that does not implement
            // that interface makes this cast throw InvalidCastException.
            return (TNmeaOutputSetting) this.CreateNmeaOutputSettings((NmeaDevicePort)nmeaOutputType);
        }

        /// <summary>
        /// After the ConfigureNmeaOutput has completed and a result is expected for this particular action, you need to call this method.
        /// In this method, resources used by asyncResult are released.
        /// </summary>
        /// <param name="asyncResult">Used when calling BeginConfigureNmeaOutput, defines an object that contains information about the configuration operation status.</param>
        public virtual void EndConfigureNmeaOutput(IAsyncResult asyncResult)
        {
            // Exceptions raised by ConfigureNmeaOutput on the background call are expected to
            // surface here, so every Begin call should be paired with this call.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Creates NMEA output settings for particular Device Port.
        /// </summary>
        /// <param name="nmeaDevicePort">NmeaDevicePort for which output will be generated.</param>
        /// <returns>Nmea output setting for specified Device port.</returns>
        public abstract INmeaOutputSettings CreateNmeaOutputSettings(NmeaDevicePort nmeaDevicePort);
        /// <summary>
        /// Raises the NmeaOutputEvent with the NmeaOutputEventArgs data argument 'e'.
        /// </summary>
        /// <param name="e">NmeaOutputEventArgs data argument.</param>
        protected virtual void OnNmeaOutputEvent(NmeaOutputEventArgs e)
        {
            // The handler list is copied to a local first, so a listener unsubscribing on another
            // thread between the null check and the call cannot leave a null delegate to invoke.
            EventHandler<NmeaOutputEventArgs> nmeaOutputEvent = this._NmeaOutputEvent;
            if (nmeaOutputEvent != null)
            {
                // Listeners run on the thread that raises the event, and an exception from one
                // listener stops the remaining ones from being called.
                nmeaOutputEvent(this, e);
            }
        }

        public InterfaceType InterfaceType
        {
            get
            {
                // Always reports the NMEA output beta interface type, whatever the derived driver.
                return InterfaceTypeGnss.NmeaOutputBeta;
            }
        }
    }
}
