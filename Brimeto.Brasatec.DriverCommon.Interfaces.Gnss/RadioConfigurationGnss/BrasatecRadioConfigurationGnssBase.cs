/*
 * Base for radio configuration access. Subclasses supply the abstract operations for listing
 * modes, creating, reading and writing a configuration, and this class builds the support check
 * and the asynchronous Begin/End pairs on top of them. Each Begin call hands the synchronous
 * method to AsyncHelper, and the matching End call passes the IAsyncResult back to AsyncHelper to
 * get the result or to finish the call. The overloads without a state object forward to the full
 * overload with null state.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.RadioConfigurationGnss
{
    /// <summary>
    /// This class implements the functionality provided by the IBrasatecRadioConfigurationGnss interface.
    /// </summary>
    public abstract class BrasatecRadioConfigurationGnssBase : IBrasatecRadioConfigurationGnss
    {
        /// <inheritdoc/>
        public abstract IEnumerable<RadioProtocolType> ListSupportedRadioModes();

        /// <inheritdoc/>
        public abstract IRadioConfigurationGnss CreateRadioConfiguration(RadioProtocolType mode);

        /// <inheritdoc />
        public abstract IRadioConfigurationGnss GetRadioConfiguration();

        /// <inheritdoc />
        public abstract void SetRadioConfiguration(IRadioConfigurationGnss radioConfiguration);

        /// <inheritdoc />
        public InterfaceType InterfaceType
        {
            // Reports the radio-configuration interface kind for every subclass.
            get { return InterfaceTypeGnss.RadioConfigurationGnss; }
        }

        /// <inheritdoc/>
        public virtual bool IsSupported(RadioProtocolType mode)
        {
            // Calls ListSupportedRadioModes on each check and scans it linearly, so a deferred
            // sequence from a subclass is enumerated again every time.
            return ListSupportedRadioModes().Contains(mode);
        }

        /// <inheritdoc/>
        public virtual IAsyncResult BeginGetRadioConfiguration(AsyncCallback asyncCallback, object state)
        {
            // GetRadioConfiguration is passed as a delegate, and the returned IAsyncResult must be
            // given to EndGetRadioConfiguration to obtain the configuration.
            return AsyncHelper.BeginMethod(GetRadioConfiguration, asyncCallback, state);
        }

        /// <inheritdoc/>
        public virtual IAsyncResult BeginGetRadioConfiguration(AsyncCallback asyncCallback)
        {
            return BeginGetRadioConfiguration(asyncCallback, null);
        }

        /// <inheritdoc/>
        public virtual IRadioConfigurationGnss EndGetRadioConfiguration(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<IRadioConfigurationGnss>(asyncResult);
        }

        /// <inheritdoc/>
        public virtual IAsyncResult BeginSetRadioConfiguration(IRadioConfigurationGnss radioConfiguration, AsyncCallback asyncCallback, object state)
        {
            // The configuration argument travels with the SetRadioConfiguration delegate, and
            // EndSetRadioConfiguration completes the write.
            return AsyncHelper.BeginMethod(SetRadioConfiguration, radioConfiguration, asyncCallback, state);
        }

        /// <inheritdoc/>
        public virtual IAsyncResult BeginSetRadioConfiguration(IRadioConfigurationGnss radioConfiguration, AsyncCallback asyncCallback)
        {
            return BeginSetRadioConfiguration(radioConfiguration, asyncCallback, null);
        }

        /// <inheritdoc/>
        public virtual void EndSetRadioConfiguration(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
