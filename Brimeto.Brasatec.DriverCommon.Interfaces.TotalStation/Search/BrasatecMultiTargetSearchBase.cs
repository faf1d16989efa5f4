/*
 * Provides the shared base for a total-station multi-target search. Derived classes supply the
 * supported parameter types and implement parameter creation, searching and cancelling. They
 * report results through the protected state setter and the two protected raise methods, which
 * fire the three public events on the calling thread. Handlers are stored in private delegate
 * fields that subscribers update with lock-free compare-and-swap loops. Synchronous Search and
 * CancelSearch are also exposed as Begin/End pairs through AsyncHelper.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search
{
	public abstract class BrasatecMultiTargetSearchBase : IBrasatecMultiTargetSearch
	{
		/// <summary>
		/// Backing field for SearchState; the constructor sets it to Idle, and afterwards it
		/// changes only through the protected setter.
		/// </summary>
		private SearchState mSearchState;

		private EventHandler<SearchStateChangedEventArgs> SearchStateChangedImpl;

		private EventHandler<SearchObservationsEventArgs> NewSearchObservationsImpl;

		private EventHandler<SearchProgressEventArgs> NewSearchProgressImpl;

		public virtual event EventHandler<SearchStateChangedEventArgs> SearchStateChanged
		{
			add
			{
				EventHandler<SearchStateChangedEventArgs> eventHandler = SearchStateChangedImpl;
				// Lock-free subscribe: combine the new handler with a snapshot, then publish only
				// if the field still holds that snapshot. If another thread changed the field
				// first, CompareExchange returns the current list and the loop retries on it, so
				// concurrent adds and removes are not lost. The other two events use the same
				// pattern.
				while (true)
				{
					EventHandler<SearchStateChangedEventArgs> oldHandler = eventHandler;
					EventHandler<SearchStateChangedEventArgs> newHandler = (EventHandler<SearchStateChangedEventArgs>)Delegate.Combine(oldHandler, value);
					eventHandler = Interlocked.CompareExchange(ref SearchStateChangedImpl, newHandler, oldHandler);
					if ((object)eventHandler == oldHandler)
					{
						break;
					}
				}
			}
			remove
			{
				EventHandler<SearchStateChangedEventArgs> eventHandler = SearchStateChangedImpl;
				// Delegate.Remove returns the list unchanged when the handler is not in it, and
				// returns null once the last handler is removed.
				while (true)
				{
					EventHandler<SearchStateChangedEventArgs> oldHandler = eventHandler;
					EventHandler<SearchStateChangedEventArgs> newHandler = (EventHandler<SearchStateChangedEventArgs>)Delegate.Remove(oldHandler, value);
					eventHandler = Interlocked.CompareExchange(ref SearchStateChangedImpl, newHandler, oldHandler);
					if ((object)eventHandler == oldHandler)
					{
						break;
					}
				}
			}
		}

		public virtual event EventHandler<SearchObservationsEventArgs> NewSearchObservations
		{
			add
			{
				EventHandler<SearchObservationsEventArgs> eventHandler = NewSearchObservationsImpl;
				while (true)
				{
					EventHandler<SearchObservationsEventArgs> oldHandler = eventHandler;
					EventHandler<SearchObservationsEventArgs> newHandler = (EventHandler<SearchObservationsEventArgs>)Delegate.Combine(oldHandler, value);
					eventHandler = Interlocked.CompareExchange(ref NewSearchObservationsImpl, newHandler, oldHandler);
					if ((object)eventHandler == oldHandler)
					{
						break;
					}
				}
			}
			remove
			{
				EventHandler<SearchObservationsEventArgs> eventHandler = NewSearchObservationsImpl;
				while (true)
				{
					EventHandler<SearchObservationsEventArgs> oldHandler = eventHandler;
					EventHandler<SearchObservationsEventArgs> newHandler = (EventHandler<SearchObservationsEventArgs>)Delegate.Remove(oldHandler, value);
					eventHandler = Interlocked.CompareExchange(ref NewSearchObservationsImpl, newHandler, oldHandler);
					if ((object)eventHandler == oldHandler)
					{
						break;
					}
				}
			}
		}

		public virtual event EventHandler<SearchProgressEventArgs> NewSearchProgress
		{
			add
			{
				EventHandler<SearchProgressEventArgs> eventHandler = NewSearchProgressImpl;
				while (true)
				{
					EventHandler<SearchProgressEventArgs> oldHandler = eventHandler;
					EventHandler<SearchProgressEventArgs> newHandler = (EventHandler<SearchProgressEventArgs>)Delegate.Combine(oldHandler, value);
					eventHandler = Interlocked.CompareExchange(ref NewSearchProgressImpl, newHandler, oldHandler);
					if ((object)eventHandler == oldHandler)
					{
						break;
					}
				}
			}
			remove
			{
				EventHandler<SearchProgressEventArgs> eventHandler = NewSearchProgressImpl;
				while (true)
				{
					EventHandler<SearchProgressEventArgs> oldHandler = eventHandler;
					EventHandler<SearchProgressEventArgs> newHandler = (EventHandler<SearchProgressEventArgs>)Delegate.Remove(oldHandler, value);
					eventHandler = Interlocked.CompareExchange(ref NewSearchProgressImpl, newHandler, oldHandler);
					if ((object)eventHandler == oldHandler)
					{
						break;
					}
				}
			}
		}

		/// <summary>
		/// Derived classes drive the state through the protected setter. Each assignment raises
		/// SearchStateChanged, even when the value is unchanged.
		/// </summary>
		public SearchState SearchState
		{
			get
			{
				return mSearchState;
			}
			protected set
			{
				// The field is stored before the event is raised, so handlers that read
				// SearchState see the new value.
				mSearchState = value;
				OnSearchStateChanged(this, new SearchStateChangedEventArgs(value));
			}
		}

		public InterfaceType InterfaceType
		{
			get
			{
				// Every instance reports the same constant interface type.
				return InterfaceTypeTotalStation.MultiTargetSearch;
			}
		}

		/// <summary>
		/// Read again on every call to ListSupportedParameterTypes and IsSupported; the base class
		/// does not cache it.
		/// </summary>
		protected abstract IEnumerable<SearchParameterType> SupportedTypes { get; }

		protected BrasatecMultiTargetSearchBase()
		{
			mSearchState = SearchState.Idle;
		}

		/// <summary>
		/// Handlers run synchronously on the thread that assigned SearchState, and an exception
		/// from a handler propagates out of the setter.
		/// </summary>
		private void OnSearchStateChanged(object sender, SearchStateChangedEventArgs e)
		{
			if (SearchStateChangedImpl != null)
			{
				SearchStateChangedImpl(sender, e);
			}
		}

		protected virtual void OnNewSearchObservations(SearchObservationsEventArgs e)
		{
			// The field is copied to a local first, so an unsubscribe on another thread between
			// the null check and the call cannot make the call hit null.
			EventHandler<SearchObservationsEventArgs> eventHandler = NewSearchObservationsImpl;
			if (eventHandler != null)
			{
				eventHandler(this, e);
			}
		}

		protected virtual void OnNewSearchProgress(SearchProgressEventArgs e)
		{
			EventHandler<SearchProgressEventArgs> eventHandler = NewSearchProgressImpl;
			if (eventHandler != null)
			{
				eventHandler(this, e);
			}
		}

		public virtual IEnumerable<SearchParameterType> ListSupportedParameterTypes()
		{
			return SupportedTypes;
		}

		public virtual bool IsSupported(SearchParameterType type)
		{
			// Enumerates the derived sequence with LINQ Contains. An empty sequence makes every
			// type unsupported.
			return SupportedTypes.Contains(type);
		}

		public abstract ISearchParameter CreateParameter(SearchParameterType parameterType);

		public abstract void Search(IEnumerable<ISearchParameter> parameter);

		public abstract void CancelSearch();

		public virtual IAsyncResult BeginSearch(IEnumerable<ISearchParameter> parameter, AsyncCallback callback, object state)
		{
			// Passes the abstract Search method and its parameters to AsyncHelper. The returned
			// IAsyncResult must later be given to EndSearch.
			return AsyncHelper.BeginMethod(Search, parameter, callback, state);
		}

		public virtual IAsyncResult BeginSearch(IEnumerable<ISearchParameter> parameter, AsyncCallback callback)
		{
			// Convenience overload that passes a null state object.
			return BeginSearch(parameter, callback, null);
		}

		public virtual void EndSearch(IAsyncResult asyncResult)
		{
			// Completes a call started by BeginSearch by handing its IAsyncResult back to
			// AsyncHelper.
			AsyncHelper.EndMethod(asyncResult);
		}

		public virtual IAsyncResult BeginCancelSearch(AsyncCallback callback, object state)
		{
			// Same Begin/End wrapping as BeginSearch, applied to the abstract CancelSearch, which
			// takes no parameters.
			return AsyncHelper.BeginMethod(CancelSearch, callback, state);
		}

		public virtual IAsyncResult BeginCancelSearch(AsyncCallback callback)
		{
			return BeginCancelSearch(callback, null);
		}

		/// <summary>
		/// Completes a call started by BeginCancelSearch through AsyncHelper.EndMethod.
		/// </summary>
		public virtual void EndCancelSearch(IAsyncResult asyncResult)
		{
			AsyncHelper.EndMethod(asyncResult);
		}
	}
}
