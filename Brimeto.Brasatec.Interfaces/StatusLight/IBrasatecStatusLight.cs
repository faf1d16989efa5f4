using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.StatusLight
{
    public interface IBrasatecStatusLight : IBrasatecInterface
    {
        IAsyncResult BeginGetStatusLightConfiguration(AsyncCallback asyncCallback);

        IAsyncResult BeginGetStatusLightConfiguration(AsyncCallback asyncCallback, object state);

        IAsyncResult BeginSetStatusLightConfiguration(IEnumerable<IStatusLightConfiguration> statusLightConfiguration, AsyncCallback asyncCallback);

        IAsyncResult BeginSetStatusLightConfiguration(IEnumerable<IStatusLightConfiguration> statusLightConfiguration, AsyncCallback asyncCallback, object state);

        IStatusLightConfiguration CreateStatusLightConfiguration(StatusLightType type);

        IEnumerable<IStatusLightConfiguration> EndGetStatusLightConfiguration(IAsyncResult asyncResult);

        void EndSetStatusLightConfiguration(IAsyncResult asyncResult);

        IEnumerable<IStatusLightConfiguration> GetStatusLightConfiguration();

        bool IsSupported(StatusLightType type);

        IEnumerable<StatusLightType> ListSupportedStatusLightTypes();

        void SetStatusLightConfiguration(IEnumerable<IStatusLightConfiguration> statusLightConfiguration);
    }
}
