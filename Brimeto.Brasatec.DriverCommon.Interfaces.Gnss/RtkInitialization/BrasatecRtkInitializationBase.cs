/*
 * Base for RTK initialization. Subclasses provide the synchronous Reset, and this class wraps it
 * in an asynchronous Begin/End pair through AsyncHelper and reports the RtkInitialization
 * interface kind. The one-argument BeginReset forwards with null state.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.RtkInitialization;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.RtkInitialization
{
    /// <summary>
    /// This class implements the IBrasatecRtkInitialization .
    /// </summary>
    public abstract class BrasatecRtkInitializationBase : IBrasatecRtkInitialization
    {
        /// <inheritdoc />
        public abstract void Reset();

        /// <inheritdoc />
        public virtual IAsyncResult BeginReset(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(Reset, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginReset(AsyncCallback callback)
        {
            return BeginReset(callback, null);
        }

        /// <inheritdoc />
        public virtual void EndReset(IAsyncResult asyncResult)
        {
            // Takes the IAsyncResult returned by BeginReset, and AsyncHelper completes the call
            // there.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <inheritdoc />
        public Brasatec.InterfaceType InterfaceType
        {
            get { return Brasatec.Interfaces.Gnss.InterfaceTypeGnss.RtkInitialization; }
        }
    }
}
