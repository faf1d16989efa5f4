using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.StatusLight;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.StatusLight
{
    /// <summary>
    /// A StatusLight provides optical feedback through its Light. The Light can be configured for colors, 
    /// patterns and brightness.
    /// </summary>
    public abstract class BrasatecStatusLightBase : IBrasatecStatusLight
    {
        /// <summary>
        /// Lit this list with all supported StatusLight types of this driver, e.g. Status light with red-green-blue LED or 
        /// status light with multiple LEDs. The enumeration of the list must call CreateStatusLightConfiguration()
        /// to produce the needed configurations. For each of the StatusLight types the driver must supply an own
        /// configuration object and correspondent methods.
        /// </summary>
        /// <returns>List of all supported StatusLight types of this driver</returns>
        public abstract IEnumerable<StatusLightType> ListSupportedStatusLightTypes();

        public abstract IStatusLightConfiguration CreateStatusLightConfiguration(StatusLightType type);

        /// <summary>
        /// The configuration of a StatusLight is a list of configurations for the contained Lights. Normally a 
        /// StatusLight only contains a single Light but there may be more than one.
        /// </summary>
        /// <returns>List of configured light configurations</returns>
        public abstract IEnumerable<IStatusLightConfiguration> GetStatusLightConfiguration();

        public abstract void SetStatusLightConfiguration(IEnumerable<IStatusLightConfiguration> statusLightConfiguration);

        /// <summary>
        /// Determines whether a StatusLight is supported.
        /// </summary>
        /// <param name="type">StatusLight type to check for support.</param>
        /// <returns>True if type is valid StatusLight, false otherwise</returns>
        public virtual bool IsSupported(StatusLightType type)
        {
            // The list is rebuilt on every call, so the cost of this check follows the driver's
            // ListSupportedStatusLightTypes implementation.
            return ListSupportedStatusLightTypes().Contains(type);
        }

        /// <summary>
        /// Runs GetStatusLightConfiguration through AsyncHelper. The result is collected only by
        /// passing the returned IAsyncResult to EndGetStatusLightConfiguration.
        /// </summary>
        public virtual IAsyncResult BeginGetStatusLightConfiguration(AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod(GetStatusLightConfiguration, asyncCallback, state);
        }

        /// <summary>
        /// Convenience overload with no caller state; the state passed on is null.
        /// </summary>
        public virtual IAsyncResult BeginGetStatusLightConfiguration(AsyncCallback asyncCallback)
        {
            return BeginGetStatusLightConfiguration(asyncCallback, null);
        }

        /// <summary>
        /// Give this the IAsyncResult returned by BeginGetStatusLightConfiguration; it yields the
        /// list the synchronous call produced.
        /// </summary>
        public virtual IEnumerable<IStatusLightConfiguration> EndGetStatusLightConfiguration(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<IEnumerable<IStatusLightConfiguration>>(asyncResult);
        }

        /// <summary>
        /// Runs SetStatusLightConfiguration through AsyncHelper with the given list. Any failure of
        /// the set can only be observed through EndSetStatusLightConfiguration.
        /// </summary>
        public virtual IAsyncResult BeginSetStatusLightConfiguration(IEnumerable<IStatusLightConfiguration> statusLightConfiguration, AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod(SetStatusLightConfiguration, statusLightConfiguration, asyncCallback,
                                           state);
        }

        public virtual IAsyncResult BeginSetStatusLightConfiguration(IEnumerable<IStatusLightConfiguration> statusLightConfiguration, AsyncCallback asyncCallback)
        {
            return BeginSetStatusLightConfiguration(statusLightConfiguration, asyncCallback, null);
        }

        /// <summary>
        /// Completes a BeginSetStatusLightConfiguration call; nothing is returned.
        /// </summary>
        public virtual void EndSetStatusLightConfiguration(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
        /// <summary>
        /// Fixed per class, so every derived driver reports itself as a StatusLight interface.
        /// </summary>
        public InterfaceType InterfaceType => InterfaceType.StatusLight;
    }
}
