/*
 * Supplies the asynchronous Begin/End pair for reading an instrument error, while derived classes
 * implement the synchronous GetError and IsSupported. BeginGetError hands the derived GetError for
 * the requested error type to AsyncHelper, along with the caller's callback and state. EndGetError
 * takes the IAsyncResult that Begin returned and gets the typed result through AsyncHelper. Each
 * Begin call is therefore paired with one End call on the same result object.
 */
using System;
using Brimeto.Brasatec.Interfaces.Corrections;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Corrections
{
    /// <summary>
    /// Abstract base class for an BRASATEC Correction Values interface.
    /// </summary>
    public abstract class BrasatecCorrectionValuesBase : IBrasatecCorrectionValues
    {
        /// <summary/>
        protected BrasatecCorrectionValuesBase() { }

        #region IInterface

        /// <inheritdoc />
        public InterfaceType InterfaceType { get { return InterfaceType.CorrectionValues; } }

        #endregion IInterface

        #region IBrasatecCorrectionValues

        /// <inheritdoc />
        public virtual IAsyncResult BeginGetError<TInstrumentError>(AsyncCallback callback, object state) where TInstrumentError : IInstrumentError
        {
            return AsyncHelper.BeginMethod(GetError<TInstrumentError>, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginGetError<TInstrumentError>(AsyncCallback callback) where TInstrumentError : IInstrumentError
        {
            // This overload passes null as the state object, so the callback's AsyncState is null.
            return BeginGetError<TInstrumentError>(callback, null);
        }

        /// <inheritdoc />
        public virtual TInstrumentError EndGetError<TInstrumentError>(IAsyncResult asyncResult) where TInstrumentError : IInstrumentError
        {
            return AsyncHelper.EndMethod<TInstrumentError>(asyncResult);
        }

        /// <inheritdoc />
        public abstract bool IsSupported<IInstrumentError>();

        /// <inheritdoc />
        public abstract TInstrumentError GetError<TInstrumentError>() where TInstrumentError : IInstrumentError;

        #endregion IBrasatecCorrectionValues
    }
}
