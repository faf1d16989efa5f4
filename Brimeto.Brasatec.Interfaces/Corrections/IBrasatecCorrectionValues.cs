using System;

namespace Brimeto.Brasatec.Interfaces.Corrections
{
    public interface IBrasatecCorrectionValues : IBrasatecInterface
    {
        IAsyncResult BeginGetError<TInstrumentError>(AsyncCallback callback) where TInstrumentError : IInstrumentError;

        IAsyncResult BeginGetError<TInstrumentError>(AsyncCallback callback, object state) where TInstrumentError : IInstrumentError;

        TInstrumentError EndGetError<TInstrumentError>(IAsyncResult asyncResult) where TInstrumentError : IInstrumentError;

        TInstrumentError GetError<TInstrumentError>() where TInstrumentError : IInstrumentError;

        bool IsSupported<IInstrumentError>();
    }
}
