using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.StartupConfiguration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.StartupConfiguration
{
    /// <summary>
    /// <para>The StartupConfiguration interface allows the configuration and verification of the start 
    /// behaviour of a device. This interface is normally only supported by total station instruments and not
    /// by GPS receivers or other instruments.</para>
    /// 
    /// <para>This interface supports two main startup modes OFF and NORMAL. OFF means that the device is
    /// normally off but can automatically start up if external power has been applied.
    /// NORMAL is used to specify that the device will always start itself. Additional startup modes as
    /// for example Bluetooth AUTOSTART can specify here and queried via ListSupportedStartupModes().</para>
    /// </summary>
    public abstract class BrasatecStartupConfigurationBase : IBrasatecStartupConfiguration
    {
        /// <summary>
        /// Lit this list with the StartupModes of this driver, e.g. OFF or NORMAL.
        /// </summary>
        /// <returns>List of all supported StartupModes</returns>
        public abstract IEnumerable<StartupMode> ListSupportedStartupModes();

        /// <summary>
        /// Determines if a StartupMode is supported by this Driver.
        /// </summary>
        /// <param name="mode">StartupMode</param>
        /// <returns>True if StartupMode is valid, false otherwise</returns>
        public virtual bool IsSupported(StartupMode mode)
        {
            // Asks the driver for the full list on each call. A mode is accepted only if the
            // driver lists it.
            return ListSupportedStartupModes().Contains(mode);
        }

		/// <summary>
        /// StartupMode defines how a Driver will start up after its enclosed hardware has been powered on.
        /// </summary>
        /// <returns>The configured startup mode of the driver</returns>
        public abstract StartupMode GetStartupMode();

	    /// <summary>
        /// StartupMode defines how a Driver will start up after its enclosed hardware has been powered on.
        /// </summary>
        /// <param name="startupMode">The StartupMode to set</param>
        public abstract void SetStartupMode(StartupMode startupMode);

        /// <summary>
        /// Runs GetStartupMode through AsyncHelper. The mode is read by passing the returned
        /// IAsyncResult to EndGetStartupMode.
        /// </summary>
        public virtual IAsyncResult BeginGetStartupMode(AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod(GetStartupMode, asyncCallback, state);
        }

        /// <summary>
        /// Convenience overload; the caller state is null.
        /// </summary>
        public virtual IAsyncResult BeginGetStartupMode(AsyncCallback asyncCallback)
        {
            return BeginGetStartupMode(asyncCallback, null);
        }

        /// <summary>
        /// Give this the IAsyncResult from BeginGetStartupMode; it returns the mode the synchronous
        /// getter produced.
        /// </summary>
        public virtual StartupMode EndGetStartupMode(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<StartupMode>(asyncResult);
        }

        /// <summary>
        /// Runs SetStartupMode through AsyncHelper with the given mode. Any failure of the set can
        /// only be seen through EndSetStartupMode.
        /// </summary>
        public virtual IAsyncResult BeginSetStartupMode(StartupMode startupMode, AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod(SetStartupMode, startupMode, asyncCallback, state);
        }

        public virtual IAsyncResult BeginSetStartupMode(StartupMode startupMode, AsyncCallback asyncCallback)
        {
            return BeginSetStartupMode(startupMode, asyncCallback, null);
        }

        /// <summary>
        /// Completes a BeginSetStartupMode call; nothing is returned.
        /// </summary>
        public virtual void EndSetStartupMode(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Gets the type of IBrasatecInterface this implementation is
        /// </summary>
        public InterfaceType InterfaceType => InterfaceType.StartupConfiguration;
    }
}
