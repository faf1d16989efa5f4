/*
 * Adapts a scanner reached through a proxy layer to the BrasatecScannerBase API. Commands such as
 * start, stop, suspend, resume and parameter creation go straight to the scanner proxy obtained in
 * the constructor. Scan state is translated between the proxy enum and the interface enum by a
 * mapping table. Each public event is backed by a ListenerBridgeContainer that holds delegates for
 * registering a bridge listener with the proxy. The bridges turn proxy callbacks into event args
 * and put them on an event invoke queue instead of calling handlers directly, and scan points are
 * converted lazily according to the format reported with each update.
 */
using System.Collections.Generic;
using Metadata;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Scanner.Wrapper;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities.Point;

namespace Brimeto.Brasatec.DriverProxy.Scanner.Bridge.Features.Scan
{
    public class BrasatecScanner : BrasatecScannerBase
    {
        /// <summary>
        /// Scanner-specific view of the interface proxy; every command and listener registration in
        /// this class goes through it.
        /// </summary>
        private readonly IBrasatecScannerProxy _brasatecScannerProxy;
        /// <summary>
        /// Each container holds the add and remove delegates given in the constructor, which
        /// register its bridge listener with the scanner proxy.
        /// </summary>
        private readonly ListenerBridgeContainer<ScanProgressEventArgs, ScanProgressBridge> _progressListenerProxy;
        private readonly ListenerBridgeContainer<ScanStateChangeEventArgs, ScanStateChangeBridge> _scanStateListenerProxy;
        private readonly ListenerBridgeContainer<ScanDataEventArgs, ScanDataBridge> _scanDataListenerBridge;

        public BrasatecScanner(SensorBase sensor, IBrasatecInterfaceProxy proxy)
            : base(sensor)
        {
            // The lambdas below read this field when a container calls them, not when they are
            // created.
            _brasatecScannerProxy = IBrasatecScannerProxy.getBrasatecScanner(proxy);

            _progressListenerProxy = 
                new ListenerBridgeContainer<ScanProgressEventArgs, ScanProgressBridge>(
                    sensor, pl => _brasatecScannerProxy.addScanProgressListener(pl), pl => _brasatecScannerProxy.removeScanProgressListener(pl)); 
            _scanDataListenerBridge = 
                new ListenerBridgeContainer<ScanDataEventArgs, ScanDataBridge>(sensor,
                    dl => _brasatecScannerProxy.addScanDataListener(dl), dl => _brasatecScannerProxy.removeScanDataListener(dl));
            _scanStateListenerProxy =
                new ListenerBridgeContainer<ScanStateChangeEventArgs, ScanStateChangeBridge>(
                    sensor, sl => _brasatecScannerProxy.addScanStateListener(sl), sl => _brasatecScannerProxy.removeScanStateListener(sl));
        }

        /// <summary>
        /// Subscribing and unsubscribing are handed to the container, so the proxy listener is
        /// managed there rather than in a backing delegate field.
        /// </summary>
        public override event System.EventHandler<ScanDataEventArgs> ScanData
        {
            add { _scanDataListenerBridge.Add(value); }
            remove { _scanDataListenerBridge.Remove(value); }
        }

        public override event System.EventHandler<ScanProgressEventArgs> ScanProgress
        {
            add { _progressListenerProxy.Add(value); }
            remove { _progressListenerProxy.Remove(value); }
        }

        public override event System.EventHandler<ScanStateChangeEventArgs> ScanStateChanged
        {
            add { _scanStateListenerProxy.Add(value); }
            remove { _scanStateListenerProxy.Remove(value); }
        }

        public override void StartScan(IScanParameter scanParameter)
        {
            // Only a ScanParameterBridge, such as the one CreateScanParameter returns, carries the
            // ProxyObject the proxy needs. Any other implementation, and also null, fails the cast
            // and raises ArgumentException.
            var scanParameterProxy = scanParameter as ScanParameterBridge;
            if (scanParameterProxy == null)
            {
                throw new System.ArgumentException("Unknown subclass of IScanParameter", "scanParameter");
            }
            _brasatecScannerProxy.startScan(scanParameterProxy.ProxyObject);
        }

        public override ScanState ScanningState
        {
            // The state is queried from the proxy on every read and translated with MapValueToKey,
            // e.g. ScanState_Running becomes ScanState.Running.
            get { return ScanStateMapping.Map.MapValueToKey(_brasatecScannerProxy.getScanningState()); }
            // Assignments are ignored so that the getter stays the only source of the state and no
            // stale copy is kept.
            protected set { }
        }

        /// <summary>
        /// Stop, suspend and resume only forward to the proxy; the resulting state is seen through
        /// ScanningState or the ScanStateChanged event.
        /// </summary>
        public override void StopScan()
        {
            _brasatecScannerProxy.stopScan();
        }

        public override void SuspendScan()
        {
            _brasatecScannerProxy.suspendScan();
        }

        public override void ResumeScan()
        {
            _brasatecScannerProxy.resumeScan();
        }

        public override IScanParameter CreateScanParameter()
        {
            // Wrapping the proxy parameter here is what lets StartScan unwrap it again.
            return new ScanParameterBridge(_brasatecScannerProxy.createScanParameter());
        }

        /// <summary>
        /// Two-way table with the interface ScanState as key and the proxy value as value. It has
        /// one pair for each of the seven states and is shared by ScanningState and the
        /// state-change bridge.
        /// </summary>
        private sealed class ScanStateMapping : MappingTable<ScanStateMapping, Brimeto.Brasatec.Interfaces.Scanner.ScanState, ScanStateProxy>
        {
            protected override void Fill()
            {
                Add(Brimeto.Brasatec.Interfaces.Scanner.ScanState.Idle, ScanStateProxy.ScanState_Idle);
                Add(Brimeto.Brasatec.Interfaces.Scanner.ScanState.Resuming, ScanStateProxy.ScanState_Resuming);
                Add(Brimeto.Brasatec.Interfaces.Scanner.ScanState.Running, ScanStateProxy.ScanState_Running);
                Add(Brimeto.Brasatec.Interfaces.Scanner.ScanState.Starting, ScanStateProxy.ScanState_Starting);
                Add(Brimeto.Brasatec.Interfaces.Scanner.ScanState.Stopping, ScanStateProxy.ScanState_Stopping);
                Add(Brimeto.Brasatec.Interfaces.Scanner.ScanState.Suspended, ScanStateProxy.ScanState_Suspended);
                Add(Brimeto.Brasatec.Interfaces.Scanner.ScanState.Suspending, ScanStateProxy.ScanState_Suspending);
            }
        }

        /// <summary>
        /// Receives progress callbacks from the proxy and forwards them as events through the
        /// queue.
        /// </summary>
        private class ScanProgressBridge : IScanProgressListenerProxy, IListenerBridge<ScanProgressEventArgs>
        {
            public override void onScanProgress(ScanProgressUpdateProxy scanProgressUpdate)
            {
                // The queue is read into a local once so that a change of the property between the
                // null check and Enqueue cannot cause a null reference. A callback that arrives
                // with no queue set is dropped.
                var eventInvokeQueue = EventInvokeQueue;
                if (eventInvokeQueue != null)
                {
                    // The estimate is converted by ScanParameterBridge.MapScanEstimate, while the
                    // percentage is passed through unchanged.
                    eventInvokeQueue.Enqueue(
                        new ScanProgressEventArgs(ScanParameterBridge.MapScanEstimate(scanProgressUpdate.getEstimate()),
                                                  scanProgressUpdate.getPercentageDone()));
                }
            }

            public IEventInvokeQueue<ScanProgressEventArgs> EventInvokeQueue { get; set; }

            public System.EventHandler<ScanProgressEventArgs> EventHandler { get; set; }
        }

        private class ScanStateChangeBridge : IScanStateListenerProxy, IListenerBridge<ScanStateChangeEventArgs>
        {
            public override void onScanStateChange(ScanStateUpdateProxy scanStateUpdate)
            {
                var eventInvokeQueue = EventInvokeQueue;
                if (eventInvokeQueue != null)
                {
                    // Uses the same mapping as ScanningState, so both report identical values for
                    // the same proxy state.
                    eventInvokeQueue.Enqueue(
                        new ScanStateChangeEventArgs(ScanStateMapping.Map.MapValueToKey(scanStateUpdate.getScanState())));
                }
            }

            public IEventInvokeQueue<ScanStateChangeEventArgs> EventInvokeQueue { get; set; }

            public System.EventHandler<ScanStateChangeEventArgs> EventHandler { get; set; }
        }

        private class ScanDataBridge : IScanDataListenerProxy, IListenerBridge<ScanDataEventArgs>
        {
            public override void onScanDataUpdate(ScanDataUpdateProxy scanDataUpdate)
            {
                var eventInvokeQueue = EventInvokeQueue;
                if (eventInvokeQueue != null)
                {
                    // The point sequence is not converted here: Map3DPoints is an iterator, so
                    // points are read only when a handler enumerates them. The format is mapped to
                    // its interface value for the event args.
                    ScanDataEventArgs scanDataEventArgs = new ScanDataEventArgs(Map3DPoints(scanDataUpdate.getPointSet(), scanDataUpdate.getPointFormatType()), ScanParameterBridge.PointFormatTypeMap.Map.MapValueToKey(scanDataUpdate.getPointFormatType()));
                    eventInvokeQueue.Enqueue(scanDataEventArgs);
                }
            }

            /// <summary>
            /// Runs only while the returned sequence is enumerated. The using block disposes the
            /// proxy enumerator when enumeration finishes or the consumer disposes its enumerator
            /// early.
            /// </summary>
            private IEnumerable<I3DPoint> Map3DPoints(I3DPointVectorSCANNER pointSet, PointFormatTypeProxy pointFormatType)
            {
                using (var enumerator = pointSet.GetEnumerator())
                {
                    while (enumerator.MoveNext())
                    {
                        var point = enumerator.Current;
                        // The format is the same for every point of one update but is checked per
                        // point.
                        switch (pointFormatType)
                        {
                            case PointFormatTypeProxy.PointFormat_CartesianCoordinatesAndLuminance:
                                // Luminance is taken as a one-byte value for both supported
                                // formats.
                                Cartesian3DPointProxy cartesianPoint = I3DPointProxy.getCartesian3DPoint(point);
                                // Luminance and colour are read through I2DPointProxy, the base
                                // of I3DPointProxy.
                                ILuminanceProxy luminance = I2DPointProxy.getLuminance(point);
                                yield return
                                    new Cartesian3DPointAndLuminance(cartesianPoint.getX(), cartesianPoint.getY(),
                                                                     cartesianPoint.getZ(),
                                                                     ILuminanceProxy.getOneByteLuminance(luminance).getLuminance());
                                break;
                            // Same steps as the luminance format, plus the red, green and blue
                            // channels read through the RGB colour model.
                            case PointFormatTypeProxy.PointFormat_CartesianCoordinatesLuminanceRGB:
                                Cartesian3DPointProxy cartesianPoint2 = I3DPointProxy.getCartesian3DPoint(point);
                                ILuminanceProxy luminance2 = I2DPointProxy.getLuminance(point);
                                IRGBColorModelProxy color = IColorProxy.getRGBColorModel(I2DPointProxy.getColor(point));
                                yield return new Cartesian3DPointLuminanceRgb(cartesianPoint2.getX(), cartesianPoint2.getY(), cartesianPoint2.getZ(), ILuminanceProxy.getOneByteLuminance(luminance2).getLuminance(), color.getRed(), color.getGreen(), color.getBlue());
                                break;
                            // Points in any other format yield nothing, so such an update still
                            // raises an event but with an empty point sequence.
                            default:
                                break;
                        }
                    }
                }
            }

            public IEventInvokeQueue<ScanDataEventArgs> EventInvokeQueue { get; set; }

            public System.EventHandler<ScanDataEventArgs> EventHandler { get; set; }
        }

    }
}
