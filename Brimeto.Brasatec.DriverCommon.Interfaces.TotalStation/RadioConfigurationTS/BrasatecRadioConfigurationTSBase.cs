using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.RadioConfigurationTS;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.RadioConfigurationTS
{
    /// <summary>
    /// Interface for Radio Configuration for total stations.
    /// </summary>
    public abstract class BrasatecRadioConfigurationTSBase : IBrasatecRadioConfigurationTS
    {
        /// <summary>
        /// Checks if the mode is supproted.
        /// </summary>
        /// <param name="mode">The requested mode.</param>
        /// <returns>True if supported and false if not.</returns>
        public virtual bool IsSupported(RadioMode mode)
        {
            // A mode is supported only if the derived list contains it; an empty list means no
            // mode is supported.
            return ListSupportedRadioModes().Contains(mode);
        }

        /// <summary>
        /// Lists the supported radio modes.
        /// </summary>
        /// <returns>
        /// Collection of all of the supported radio modes.
        /// </returns>
        public abstract IEnumerable<RadioMode> ListSupportedRadioModes();

        /// <summary>
        /// Creates the radio configuration.
        /// </summary>
        /// <param name="mode">The mode.</param>
        public abstract IRadioConfigurationTS CreateRadioConfiguration(RadioMode mode);

        /// <summary>
        /// Gets the radio configuration.
        /// </summary>
        public abstract IRadioConfigurationTS GetRadioConfiguration();

        /// <summary>
        /// Begins the get radio configuration.
        /// </summary>
        /// <param name="asyncCallback">The async callback.</param>
        /// <param name="state">The state.</param>
        public virtual IAsyncResult BeginGetRadioConfiguration(AsyncCallback asyncCallback, object state)
        {
            // Wraps the derived GetRadioConfiguration; the result comes back through
            // EndGetRadioConfiguration.
            return AsyncHelper.BeginMethod(GetRadioConfiguration, asyncCallback, state);
        }

        /// <summary>
        /// Begins the get radio configuration.
        /// </summary>
        /// <param name="asyncCallback">The async callback.</param>
        public virtual IAsyncResult BeginGetRadioConfiguration(AsyncCallback asyncCallback)
        {
            return BeginGetRadioConfiguration(asyncCallback, null);
        }

        /// <summary>
        /// Ends the get radio configuration.
        /// </summary>
        /// <param name="asyncResult">The async result.</param>
        public virtual IRadioConfigurationTS EndGetRadioConfiguration(IAsyncResult asyncResult)
        {
            // The generic EndMethod returns the configuration produced by the begun call, so pass
            // it the result from BeginGetRadioConfiguration.
            return AsyncHelper.EndMethod<IRadioConfigurationTS>(asyncResult);
        }

        /// <summary>
        /// Sets the radio configuration.
        /// </summary>
        /// <param name="radioConfiguration">The radio configuration.</param>
        public abstract void SetRadioConfiguration(IRadioConfigurationTS radioConfiguration);

        /// <summary>
        /// Begins the set radio configuration.
        /// </summary>
        /// <param name="radioConfiguration">The radio configuration.</param>
        /// <param name="asyncCallback">The async callback.</param>
        /// <param name="state">The state.</param>
        public virtual IAsyncResult BeginSetRadioConfiguration(IRadioConfigurationTS radioConfiguration, AsyncCallback asyncCallback, object state)
        {
            // The configuration object is handed to the derived SetRadioConfiguration as it is; no
            // range or mode checks happen here.
            return AsyncHelper.BeginMethod(SetRadioConfiguration, radioConfiguration, asyncCallback, state);
        }

        /// <summary>
        /// Begins the set radio configuration.
        /// </summary>
        /// <param name="radioConfiguration">The radio configuration.</param>
        /// <param name="asyncCallback">The async callback.</param>
        public virtual IAsyncResult BeginSetRadioConfiguration(IRadioConfigurationTS radioConfiguration, AsyncCallback asyncCallback)
        {
            return BeginSetRadioConfiguration(radioConfiguration, asyncCallback, null);
        }

        /// <summary>
        /// Ends the set radio configuration.
        /// </summary>
        /// <param name="asyncResult">The async result.</param>
        public virtual void EndSetRadioConfiguration(IAsyncResult asyncResult)
        {
            // Call this to finish the operation started by BeginSetRadioConfiguration.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// GetInterfaceType
        /// </summary>
        public InterfaceType InterfaceType
        {
            get { return InterfaceTypeTotalStation.RadioConfigurationTS; }
        }
    }
}
