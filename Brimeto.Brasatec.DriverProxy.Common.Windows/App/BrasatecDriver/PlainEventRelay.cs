/*
 * Relays plain EventHandler events to listener objects, passing only the listener to the listener
 * action and dropping the sender and EventArgs. A dictionary under a lock maps each listener to
 * one entry. The entry's OnEvent is attached once through the add delegate and is detached through
 * the remove delegate when its count falls to zero or below.
 */
using System;
using System.Collections.Generic;

namespace App.BrasatecDriver
{
	internal class PlainEventRelay<TListener>
	{
		private readonly Action<EventHandler> _addHandler;
		private readonly Action<EventHandler> _removeHandler;

		private readonly Action<TListener> _listenerAction;
		private readonly Dictionary<TListener, PlainListenerEntry> _listeners = new Dictionary<TListener, PlainListenerEntry>();

		public PlainEventRelay( Action<EventHandler> addHandler, Action<EventHandler> removeHandler, Action<TListener> listenerAction )
		{
			_addHandler = addHandler;
			_removeHandler = removeHandler;
			_listenerAction = listenerAction;
		}

		public void Subscribe( TListener listener )
		{
			lock (_listeners)
			{
				if (_listeners.ContainsKey(listener))
				{
					_listeners[listener].RefCount++;
				}
				else
				{
					PlainListenerEntry obj = new PlainListenerEntry(listener, this.Trigger);
					_addHandler(obj.OnEvent);
					_listeners.Add(listener, obj);
				}
			}
		}

		/// <summary>
		/// Called from the entry's handler on the thread that raises the source event, outside the
		/// lock on _listeners.
		/// </summary>
		private void Trigger( PlainListenerEntry obj )
		{
			_listenerAction(obj.Listener);
		}

		public void Unsubscribe( TListener listener )
		{
			lock (_listeners)
			{
				// Unsubscribing a listener that is not in the dictionary does nothing.
				if (_listeners.ContainsKey(listener))
				{
					_listeners[listener].RefCount--;

					if (_listeners[listener].RefCount <= 0)
					{
						// Passes an equal delegate built from the same entry and method, so the
						// source can match the handler it was given.
						_removeHandler(_listeners[listener].OnEvent);
						_listeners.Remove(listener);
					}
				}
			}
		}

		private class PlainListenerEntry
		{
			private readonly TListener _listener;
			private readonly Action<PlainListenerEntry> _trigger;
			private int _refCount;

			public PlainListenerEntry( TListener proxyListener, Action<PlainListenerEntry> trigger )
			{
				this._listener = proxyListener;
				this._trigger = trigger;
			}

			public TListener Listener { get { return this._listener; } }

			public void OnEvent( object sender, EventArgs eventArgs )
			{
				this._trigger(this);
			}

			public int RefCount { get { return this._refCount; } set { this._refCount = value; } }
		}
	}
}
