using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;
using System.Threading;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search
{
    /// <summary>
    /// A base class for <see cref="IBrasatecSearch"/>.
    /// </summary>
    public abstract class BrasatecSearchBase : IBrasatecSearch
    {
        /// <summary>
        /// The search state.
        /// </summary>
        private SearchState _searchState = SearchState.Idle;

        /// <summary>
        /// The handlers of the <see cref="SearchStateChanged"/> event.
        /// </summary>
        private EventHandler<SearchStateChangedEventArgs> _searchStateChangedHandler;

        /// <summary>
        /// The handlers of the <see cref="NewSearchObservations"/> event.
        /// </summary>
        private EventHandler<SearchObservationsEventArgs> _searchObservationsHandler;

        /// <summary>
        /// Occurs when the search state changes.
        /// </summary>
        public virtual event EventHandler<SearchStateChangedEventArgs> SearchStateChanged
        {
            add
            {
                EventHandler<SearchStateChangedEventArgs> originalHandler;
                // The add accessor is lock-free: it builds a combined delegate from a snapshot and
                // publishes it only if no other thread swapped the field meanwhile.
                EventHandler<SearchStateChangedEventArgs> currentHandler = _searchStateChangedHandler;
                do
                {
                    originalHandler = currentHandler;
                    EventHandler<SearchStateChangedEventArgs> updatedHandler =
                        (EventHandler<SearchStateChangedEventArgs>)Delegate.Combine(originalHandler, value);
                    // CompareExchange returns the field's value before the swap; if that differs
                    // from the snapshot, another add or remove won the race and the loop retries
                    // with the newer list.
                    currentHandler = Interlocked.CompareExchange
                        (ref _searchStateChangedHandler, updatedHandler, originalHandler);
                } while (currentHandler != originalHandler);
            }

            remove
            {
                EventHandler<SearchStateChangedEventArgs> originalHandler;
                // Mirrors the add accessor. Removing a handler that was never added leaves the
                // list unchanged, and the swap still succeeds.
                EventHandler<SearchStateChangedEventArgs> currentHandler = _searchStateChangedHandler;
                do
                {
                    originalHandler = currentHandler;
                    EventHandler<SearchStateChangedEventArgs> updatedHandler =
                        (EventHandler<SearchStateChangedEventArgs>)Delegate.Remove(originalHandler, value);
                    // A retry rebuilds the removal from the fresh value, so a handler added
                    // concurrently by another thread is never lost.
                    currentHandler = Interlocked.CompareExchange
                        (ref _searchStateChangedHandler, updatedHandler, originalHandler);
                } while (currentHandler != originalHandler);
            }
        }

        /// <summary>
        /// Occurs when the search returns a new batch of observations.
        /// </summary>
        public virtual event EventHandler<SearchObservationsEventArgs> NewSearchObservations
        {
            add
            {
                EventHandler<SearchObservationsEventArgs> originalHandler;
                // Same compare-and-swap loop as the state event, applied to the observations
                // handler list.
                EventHandler<SearchObservationsEventArgs> currentHandler = _searchObservationsHandler;
                do
                {
                    originalHandler = currentHandler;
                    EventHandler<SearchObservationsEventArgs> updatedHandler =
                        (EventHandler<SearchObservationsEventArgs>)Delegate.Combine(originalHandler, value);
                    currentHandler = Interlocked.CompareExchange
                        (ref _searchObservationsHandler, updatedHandler, originalHandler);
                } while (currentHandler != originalHandler);
            }

            remove
            {
                EventHandler<SearchObservationsEventArgs> originalHandler;
                // Same compare-and-swap removal as the state event; delegates are immutable, so
                // each pass builds a new list.
                EventHandler<SearchObservationsEventArgs> currentHandler = _searchObservationsHandler;
                do
                {
                    originalHandler = currentHandler;
                    EventHandler<SearchObservationsEventArgs> updatedHandler =
                        (EventHandler<SearchObservationsEventArgs>)Delegate.Remove(originalHandler, value);
                    currentHandler = Interlocked.CompareExchange
                        (ref _searchObservationsHandler, updatedHandler, originalHandler);
                } while (currentHandler != originalHandler);
            }
        }

        /// <summary>
        /// Gets the search state.
        /// </summary>
        /// <value>The search state.</value>
        public virtual SearchState SearchState
        {
            get { return _searchState; }

            protected set
            {
                // The field is written before the event fires, so a handler that reads SearchState
                // sees the new value. The event fires on every set, even when the value is
                // unchanged.
                _searchState = value;
                OnSearchStateChanged(this, new SearchStateChangedEventArgs(value));
            }
        }

        /// <summary>
        /// Lists the supported parameter types.
        /// </summary>
        /// <returns>An enumerable collection of all of the supported parameter types.</returns>
        public abstract IEnumerable<SearchParameterType> ListSupportedParameterTypes();

        /// <summary>
        /// Determines whether the specified type is supported.
        /// </summary>
        /// <param name="type">The type.</param>
        /// <returns><see langword="true"/> if the specified parameter type is supported; otherwise <see langword="false"/>.</returns>
        public virtual bool IsSupported(SearchParameterType type)
        {
            // Calls the abstract list on every check, so the answer follows whatever the derived
            // class currently returns.
            return ListSupportedParameterTypes().Contains(type);
        }

        /// <summary>
        /// Creates a parameter.
        /// </summary>
        /// <param name="parameterType">Type of the parameter.</param>
        /// <returns><see cref="ISearchParameter"/> object.</returns>
        public abstract ISearchParameter CreateParameter(SearchParameterType parameterType);

        /// <summary>
        /// Begins the search.
        /// </summary>
        /// <param name="parameter">The search parameter setting.</param>
        /// <param name="callback">The callback.</param>
        /// <param name="state">The state.</param>
        /// <returns><see cref="IAsyncResult"/>.</returns>
        public virtual IAsyncResult BeginSearch(ISearchParameter parameter, AsyncCallback callback, object state)
        {
            // Runs the derived Search through AsyncHelper; any result or exception is collected by
            // EndSearch.
            return AsyncHelper.BeginMethod<ISearchParameter>(Search, parameter, callback, state);
        }

        /// <summary>
        /// Begins the search.
        /// </summary>
        /// <param name="parameter">The search parameter setting.</param>
        /// <param name="callback">The callback.</param>
        /// <returns><see cref="IAsyncResult"/>.</returns>
        public virtual IAsyncResult BeginSearch(ISearchParameter parameter, AsyncCallback callback)
        {
            return BeginSearch(parameter, callback, null);
        }

        /// <summary>
        /// Ends the search.
        /// </summary>
        /// <param name="asyncResult">The async result.</param>
        public virtual void EndSearch(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Determines whether the target is supported.
        /// </summary>
        /// <param name="target">The target.</param>
        /// <returns>
        ///   <c>true</c> if target is supported; otherwise, <c>false</c>.
        /// </returns>
        public abstract bool IsTargetSupported(ITarget target);

        /// <summary>
        /// Searches for an observation using the specified parameter.
        /// </summary>
        /// <param name="parameter">The search parameter.</param>
        public abstract void Search(ISearchParameter parameter);

        /// <summary>
        /// Begins the cancel search.
        /// </summary>
        /// <param name="callback">The callback.</param>
        /// <param name="state">The state.</param>
        /// <returns><see cref="IAsyncResult"/>.</returns>
        public virtual IAsyncResult BeginCancelSearch(AsyncCallback callback, object state)
        {
            // Cancellation uses the same async pattern as the search, so EndCancelSearch must be
            // given this call's result.
            return AsyncHelper.BeginMethod(CancelSearch, callback, state);
        }

        /// <summary>
        /// Begins the cancel search.
        /// </summary>
        /// <param name="callback">The callback.</param>
        /// <returns><see cref="IAsyncResult"/>.</returns>
        public virtual IAsyncResult BeginCancelSearch(AsyncCallback callback)
        {
            return BeginCancelSearch(callback, null);
        }

        /// <summary>
        /// Ends the cancel search.
        /// </summary>
        /// <param name="asyncResult">The async result.</param>
        public virtual void EndCancelSearch(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Cancels the search.
        /// </summary>
        public abstract void CancelSearch();

        /// <summary>
        /// Gets the interface type.
        /// </summary>
        public InterfaceType InterfaceType
        {
            get { return InterfaceTypeTotalStation.Search; }
        }

        /// <summary>
        /// Raises the <see cref="E:SearchStateChanged"/> event.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="SearchStateChangedEventArgs"/> instance containing the event data.</param>
        private void OnSearchStateChanged(object sender, SearchStateChangedEventArgs e)
        {
            // Copying the field first means a handler removed on another thread after the null
            // check cannot cause a null invocation.
            EventHandler<SearchStateChangedEventArgs> searchStateChanged = _searchStateChangedHandler;
            if (searchStateChanged != null)
            {
                // Handlers run on the thread that set the state, in the order they were added.
                searchStateChanged(sender, e);
            }
        }
        
        /// <summary>
        /// Raises the <see cref="E:NewSearchObservations"/> event.
        /// </summary>
        /// <param name="e">The <see cref="SearchObservationsEventArgs"/> instance containing the event data.</param>
        protected virtual void OnNewSearchObservations(SearchObservationsEventArgs e)
        {
            // Same snapshot as for state changes; the sender is always this instance.
            EventHandler<SearchObservationsEventArgs> newSearchObservations = _searchObservationsHandler;
            if (newSearchObservations != null)
            {
                newSearchObservations(this, e);
            }
        }
    }
}
