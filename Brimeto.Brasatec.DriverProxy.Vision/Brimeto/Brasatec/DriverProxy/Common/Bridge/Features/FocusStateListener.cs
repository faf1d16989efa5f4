/*
 * Relays driver focus-state notifications as FocusStateChangedEventArgs into the assigned event
 * queue. The nested FocusStateMap translates the wrapper FocusStateProxy into the interface
 * FocusState. Notifications that arrive while EventInvokeQueue is null are dropped without
 * mapping.
 */
#nullable enable
using System;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Focus;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features
{
	public class FocusStateListener : IFocusStateChangedListenerProxy, IListenerBridge<FocusStateChangedEventArgs>
	{
		/// <summary>
		/// Only two states are paired here: FS_Focusing with Focusing, and FS_Idle with Idle.
		/// </summary>
		public class FocusStateMap : MappingTable<FocusStateListener.FocusStateMap, Brimeto.Brasatec.Interfaces.Vision.Focus.FocusState, FocusStateProxy>
		{
			protected override void Fill()
			{
				base.Add(Brimeto.Brasatec.Interfaces.Vision.Focus.FocusState.Focusing, FocusStateProxy.FS_Focusing);
				base.Add(Brimeto.Brasatec.Interfaces.Vision.Focus.FocusState.Idle, FocusStateProxy.FS_Idle);
			}
		}

		private IEventInvokeQueue<FocusStateChangedEventArgs>? queue;

		private EventHandler<FocusStateChangedEventArgs>? handler;

		public IEventInvokeQueue<FocusStateChangedEventArgs>? EventInvokeQueue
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

		public EventHandler<FocusStateChangedEventArgs>? EventHandler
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

		public override void focusStateChanged(FocusStateChangedEventProxy arg0)
		{
			IEventInvokeQueue<FocusStateChangedEventArgs>? eventInvokeQueue = this.EventInvokeQueue;
			if (eventInvokeQueue == null)
			{
				return;
			}
			// The driver's state is looked up on the value side of the map, so FS_Idle becomes
			// FocusState.Idle before it is enqueued.
			eventInvokeQueue.Enqueue(new FocusStateChangedEventArgs(MappingTable<FocusStateListener.FocusStateMap, Brimeto.Brasatec.Interfaces.Vision.Focus.FocusState, FocusStateProxy>.Map.MapValueToKey(arg0.getState())));
		}
	}
}
