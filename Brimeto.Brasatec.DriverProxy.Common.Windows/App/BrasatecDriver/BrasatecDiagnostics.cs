/*
 * Wraps a native diagnostics proxy, taken from the interface proxy, so that callers can send set
 * and get commands and subscribe to raw messages through a managed event. Adding or removing a
 * RawMessageReceived handler goes through a ListenerBridgeContainer. The container is given
 * AddRawMessageListener and RemoveRawMessageListener, which register RawMessageListener instances
 * with the native proxy. Each native raw-message callback is then queued as a RawMessageArgs on
 * that listener's EventInvokeQueue. SendGetCommand reads the reply into a fixed scratch buffer and
 * returns only the bytes the proxy reports.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon.Interfaces.Diagnostics;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Diagnostics;

namespace App.BrasatecDriver {
	internal class BrasatecDiagnostics : BrasatecDiagnosticsBase {
		#region Types
		/// <summary>
		/// Native-facing listener: the container holds one of these per subscription and fills in
		/// its queue and handler.
		/// </summary>
		internal class RawMessageListener : IRawMessageListenerProxy, IListenerBridge<RawMessageArgs> {
			#region Properties
			public IEventInvokeQueue<RawMessageArgs> EventInvokeQueue { get; set; }

			public EventHandler<RawMessageArgs> EventHandler { get; set; }
			#endregion

			#region Methods
			/// <summary>
			/// Enqueues the message instead of calling EventHandler directly, so delivery to
			/// subscribers happens wherever the queue is processed.
			/// </summary>
			public override void onRawMessageUpdate(int type, byte[] data) {
				EventInvokeQueue.Enqueue(new RawMessageArgs(type, data));
			}
			#endregion
		}
		#endregion

		#region Fields
		private readonly ProxySensor proxySensor;

		private readonly IBrasatecDiagnosticsProxy brasatecDiagnosticsProxy;

		private ListenerBridgeContainer<RawMessageArgs, RawMessageListener> rawMessageListenerContainer;
		#endregion

		#region Constructors
		public BrasatecDiagnostics(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy) {
			this.proxySensor = proxySensor;

			brasatecDiagnosticsProxy = IBrasatecDiagnosticsProxy.getBrasatecDiagnostics(interfaceProxy);

			// The container calls back into the two private methods below whenever a listener has
			// to be attached to or detached from the native proxy.
			rawMessageListenerContainer =
			        new ListenerBridgeContainer<RawMessageArgs, RawMessageListener>(proxySensor, AddRawMessageListener,
			                                                                        RemoveRawMessageListener);
		}
		#endregion

		#region Properties
		#region Events
		public override event EventHandler<RawMessageArgs> RawMessageReceived {
			add {
				rawMessageListenerContainer.Add(value);
			}
			remove {
				rawMessageListenerContainer.Remove(value);
			}
		}
		#endregion
		#endregion

		#region Methods
		public override void SendSetCommand(uint id, byte[] command, uint responseId) {
			brasatecDiagnosticsProxy.sendSetCommand(id, command, responseId);
		}

		public override byte[] SendGetCommand(uint id, byte[] command, uint responseId){
            // 0x1000 is 4096 bytes, the most the proxy is handed to write a reply into.
            const int bufferSize = 0x1000;
			uint sizeReceived;
            byte[] responseData;
            byte[] buffer = new byte[bufferSize];
		    // The return value is the count of reply bytes written into buffer.
		    sizeReceived = brasatecDiagnosticsProxy.sendGetCommand(id, command, responseId, buffer);
		    // A count of 0 yields null, not an empty array. For a count of 12, a 12-byte array
		    // holding buffer[0..11] is returned.
		    if (sizeReceived > 0) {
                responseData = new byte[sizeReceived];
		        Array.Copy(buffer, responseData, sizeReceived);
		        return responseData; 
            }

		    return null;
		}

		private void AddRawMessageListener(RawMessageListener listener) {
			brasatecDiagnosticsProxy.addRawMessageListener(listener);
		}

		private void RemoveRawMessageListener(RawMessageListener listener) {
			brasatecDiagnosticsProxy.removeRawMessageListener(listener);
		}
		#endregion
	}
}
