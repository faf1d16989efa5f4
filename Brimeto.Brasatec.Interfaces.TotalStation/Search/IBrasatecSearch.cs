using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public interface IBrasatecSearch : IBrasatecInterface
    {
        SearchState SearchState { get; }

        IAsyncResult BeginCancelSearch(AsyncCallback callback);

        IAsyncResult BeginCancelSearch(AsyncCallback callback, object state);

        IAsyncResult BeginSearch(ISearchParameter parameter, AsyncCallback callback);

        IAsyncResult BeginSearch(ISearchParameter parameter, AsyncCallback callback, object state);

        void CancelSearch();

        ISearchParameter CreateParameter(SearchParameterType parameterType);

        void EndCancelSearch(IAsyncResult asyncResult);

        void EndSearch(IAsyncResult asyncResult);

        bool IsSupported(SearchParameterType type);

        bool IsTargetSupported(ITarget target);

        IEnumerable<SearchParameterType> ListSupportedParameterTypes();

        void Search(ISearchParameter parameter);

        event EventHandler<SearchObservationsEventArgs> NewSearchObservations;

        event EventHandler<SearchStateChangedEventArgs> SearchStateChanged;
    }
}
