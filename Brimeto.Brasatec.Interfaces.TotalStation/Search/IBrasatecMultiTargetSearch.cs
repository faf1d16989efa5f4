using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public interface IBrasatecMultiTargetSearch : IBrasatecInterface
    {
        SearchState SearchState { get; }

        IAsyncResult BeginCancelSearch(AsyncCallback callback);

        IAsyncResult BeginCancelSearch(AsyncCallback callback, object state);

        IAsyncResult BeginSearch(IEnumerable<ISearchParameter> parameter, AsyncCallback callback);

        IAsyncResult BeginSearch(IEnumerable<ISearchParameter> parameter, AsyncCallback callback, object state);

        void CancelSearch();

        ISearchParameter CreateParameter(SearchParameterType parameterType);

        void EndCancelSearch(IAsyncResult asyncResult);

        void EndSearch(IAsyncResult asyncResult);

        bool IsSupported(SearchParameterType type);

        IEnumerable<SearchParameterType> ListSupportedParameterTypes();

        void Search(IEnumerable<ISearchParameter> parameter);

        event EventHandler<SearchObservationsEventArgs> NewSearchObservations;

        event EventHandler<SearchProgressEventArgs> NewSearchProgress;

        event EventHandler<SearchStateChangedEventArgs> SearchStateChanged;
    }
}
