/*
 * Turns driver focus notifications into FocusChangedEventArgs that carry the reported focus
 * distance, and passes them to the queue held in EventInvokeQueue. If no queue is assigned, the
 * notification is dropped. EventHandler is a plain stored property.
 */
#nullable enable
using System;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Focus;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features
{
	public class FocusListener : IFocusChangedListenerProxy, IListenerBridge<FocusChangedEventArgs>
	{
		private IEventInvokeQueue<FocusChangedEventArgs>? queue;

		private EventHandler<FocusChangedEventArgs>? handler;

		public IEventInvokeQueue<FocusChangedEventArgs>? EventInvokeQueue
		{
			get
			{
				return this.queue;
			}
			set
			{
				this.queue = value;
			}
		}

		public EventHandler<FocusChangedEventArgs>? EventHandler
		{
			get
			{
				return this.handler;
			}
			set
			{
				this.handler = value;
			}
		}

		public override void focusChanged(FocusChangedEventProxy arg0)
		{
			IEventInvokeQueue<FocusChangedEventArgs>? eventInvokeQueue = this.EventInvokeQueue;
			// The property is read once into a local, so the null check and Enqueue act on the
			// same queue even if the property is reassigned in between.
			if (eventInvokeQueue == null)
			{
				return;
			}
			eventInvokeQueue.Enqueue(new FocusChangedEventArgs(arg0.getFocusDistance()));
		}
	}
}
