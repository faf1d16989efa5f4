/*
 * Converts driver focus-mode notifications into FocusModeChangedEventArgs for an event queue. The
 * nested FocusModeMap pairs each interface FocusMode with its wrapper FocusModeProxy.
 * focusModeChanged uses that map in reverse, turning the proxy mode the driver reports back into
 * the interface value before enqueuing. While EventInvokeQueue is null, notifications are
 * discarded.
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
	public class FocusModeListener : IFocusModeChangedListenerProxy, IListenerBridge<FocusModeChangedEventArgs>
	{
		/// <summary>
		/// Fill registers four one-to-one pairs (OneShot, Off, Manual and Auto), so these are the
		/// modes this table can translate between the two enums. For example, FM_Manual maps back
		/// to FocusMode.Manual.
		/// </summary>
		public class FocusModeMap : MappingTable<FocusModeListener.FocusModeMap, Brimeto.Brasatec.Interfaces.Vision.Focus.FocusMode, Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy>
		{
			protected override void Fill()
			{
				base.Add(Brimeto.Brasatec.Interfaces.Vision.Focus.FocusMode.OneShot, Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy.FM_OneShot);
				base.Add(Brimeto.Brasatec.Interfaces.Vision.Focus.FocusMode.Off, Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy.FM_Off);
				base.Add(Brimeto.Brasatec.Interfaces.Vision.Focus.FocusMode.Manual, Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy.FM_Manual);
				base.Add(Brimeto.Brasatec.Interfaces.Vision.Focus.FocusMode.Auto, Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy.FM_Auto);
			}
		}

		private IEventInvokeQueue<FocusModeChangedEventArgs>? queue;

		private EventHandler<FocusModeChangedEventArgs>? handler;

		public IEventInvokeQueue<FocusModeChangedEventArgs>? EventInvokeQueue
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

		public EventHandler<FocusModeChangedEventArgs>? EventHandler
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

		public override void focusModeChanged(FocusModeChangedEventProxy arg0)
		{
			IEventInvokeQueue<FocusModeChangedEventArgs>? eventInvokeQueue = this.EventInvokeQueue;
			// With no queue there is nowhere to deliver the event, so the callback returns before
			// any mode mapping is done.
			if (eventInvokeQueue == null)
			{
				return;
			}
			// MapValueToKey looks up the driver's proxy mode on the value side of FocusModeMap and
			// returns its interface key. For example, FM_Auto becomes FocusMode.Auto.
			eventInvokeQueue.Enqueue(new FocusModeChangedEventArgs(MappingTable<FocusModeListener.FocusModeMap, Brimeto.Brasatec.Interfaces.Vision.Focus.FocusMode, Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy>.Map.MapValueToKey(arg0.getMode())));
		}
	}
}
