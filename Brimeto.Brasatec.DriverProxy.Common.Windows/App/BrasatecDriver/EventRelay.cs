/*
 * Forwards events whose payload is an EventArgs subtype to listener objects. Each distinct
 * listener gets one handler, attached through the add delegate, and that handler calls the
 * listener action with the listener and the event args. Subscribe and Unsubscribe share a
 * dictionary under a lock on it. It maps each listener to an entry with a reference count, and the
 * handler is detached through the remove delegate only once that count reaches zero.
 */
using System;
using System.Collections.Generic;

namespace App.BrasatecDriver
{
	internal class EventRelay<TListener, TEventArgs>
		where TEventArgs : EventArgs
	{
		private readonly Action<EventHandler<TEventArgs>> _addHandler;
		private readonly Action<EventHandler<TEventArgs>> _removeHandler;

		private readonly Action<TListener, TEventArgs> _listenerAction;
		/// <summary>
		/// Keyed by the listener's default equality, and each entry keeps the handler that was
		/// attached, so removal can hand the same method and target back to the source.
		/// </summary>
		private readonly Dictionary<TListener, ListenerEntry> _listeners = new Dictionary<TListener, ListenerEntry>();

		public EventRelay( Action<EventHandler<TEventArgs>> addHandler, Action<EventHandler<TEventArgs>> removeHandler, Action<TListener, TEventArgs> listenerAction )
		{
			_addHandler = addHandler;
			_removeHandler = removeHandler;
			_listenerAction = listenerAction;
		}

		public void Subscribe( TListener listener )
		{
			lock (_listeners)
			{
				// A listener subscribed twice keeps one handler; the count starts at one, so two
				// subscriptions leave it at two and need two unsubscribes.
				if (_listeners.ContainsKey(listener))
				{
					_listeners[listener].RefCount++;
				}
				else
				{
					ListenerEntry obj = new ListenerEntry(listener, this.Trigger);
					_addHandler(obj.OnEvent);
					_listeners.Add(listener, obj);
				}
			}
		}

		private void Trigger( ListenerEntry obj, TEventArgs eventArgs )
		{
			// Runs on whichever thread raises the source event, outside the lock on _listeners.
			_listenerAction(obj.Listener, eventArgs);
		}

		public void Unsubscribe( TListener listener )
		{
			lock (_listeners)
			{
				// A listener that was never subscribed, or is already removed, is ignored, so
				// extra unsubscribes do nothing.
				if (_listeners.ContainsKey(listener))
				{
					_listeners[listener].RefCount--;

					if (_listeners[listener].RefCount <= 0)
					{
						// OnEvent here makes a new delegate for the same method and entry as the
						// one added, and delegate equality lets the source remove it.
						_removeHandler(_listeners[listener].OnEvent);
						_listeners.Remove(listener);
					}
				}
			}
		}

		private class ListenerEntry
		{
			private readonly TListener _listener;
			private readonly Action<ListenerEntry, TEventArgs> _trigger;
			private int _refCount = 1;

			public ListenerEntry( TListener proxyListener, Action<ListenerEntry, TEventArgs> trigger )
			{
				this._listener = proxyListener;
				this._trigger = trigger;
			}

			public TListener Listener { get { return this._listener; } }

			public void OnEvent( object sender, TEventArgs eventArgs )
			{
				this._trigger(this, eventArgs);
			}

			public int RefCount { get { return this._refCount; } set { this._refCount = value; } }
		}
	}
}
