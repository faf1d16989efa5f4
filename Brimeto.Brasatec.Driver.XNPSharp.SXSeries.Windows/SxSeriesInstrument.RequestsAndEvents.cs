/*
 * Turns scan point files into arrays of 3D points, sends requests and waits for events through the
 * shared connection, and routes incoming events to this instrument's handlers. Every connection
 * wrapper passes deviceHandler2, so all traffic is tied to that one handler. DispatchEventAsync
 * hands each event to InterpretEvent on the thread pool. InterpretEvent sends events with a zero
 * status to handlers chosen by exact type. Events with any other status become exceptions or error
 * reports, chosen by the header's message and interface ids.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading.Tasks;
using Brimeto.Core.XnpProtocol;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.Driver.XNPCommon;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities.Point;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Types.Devices;
using Brimeto.Xnp.Wrapper;

namespace DeviceMessages;

internal partial class SxSeriesInstrument : WelvotroInstrument
{
    /// <summary>
    /// Reads a scan point file: a 10-char header that must start with the format tag, a UInt32, a
    /// signed point count, then fixed 13-byte records until end of stream. Throws BrasatecException on a
    /// bad tag, a count that can't fit the remaining bytes, or more records than the count.
    /// </summary>
    private static IEnumerable<I3DPoint> ReadScanPoints(Stream scanPointStream, PointFormatType scanPointFormatType)
    {
        // Counts the records stored so far. If the stream ends early, the slots from this index up
        // to the declared count keep their default value.
        var pointIndex = 0;
        Cartesian3DPoint[] array;
        using (var binaryReader = new BinaryReader(scanPointStream))
        {
            var text = new string(binaryReader.ReadChars(10));
            if (!text.StartsWith("Xnp_0204", StringComparison.OrdinalIgnoreCase)) throw new BrasatecException("Invalid scan data file", 0);

            var num3 = binaryReader.ReadUInt32();
            var num4 = binaryReader.ReadInt32();
            // Each record is 3 × 4 float bytes plus 1 luminance byte, so 13 bytes.
            const int pointRecordSize = 3 * sizeof(float) + sizeof(byte);
            // Integer division ignores a partial trailing record. With 130 bytes left, at most 10
            // points fit, so a count of 11 throws.
            if (num4 < 0 || num4 > (scanPointStream.Length - scanPointStream.Position) / pointRecordSize)
                throw new BrasatecException("Invalid scan data file", 0);

            // For luminance data the runtime array type is Cartesian3DPointAndLuminance[], which
            // relies on array covariance. The branch further down stores the matching element
            // type, because putting a plain point into this array would throw
            // ArrayTypeMismatchException.
            array = scanPointFormatType switch
            {
                PointFormatType.XYZAndLuminance => new Cartesian3DPointAndLuminance[num4],
                _ => new Cartesian3DPoint[num4],
            };

            // The loop stops at the end of the stream, not at the declared count, so the check
            // below guards against records beyond that count.
            while (scanPointStream.Position < scanPointStream.Length)
            {
                if (pointIndex >= array.Length) throw new BrasatecException("Invalid scan data file", 0);

                // Each coordinate is read as a float and widened to double.
                double x = binaryReader.ReadSingle();
                double y = binaryReader.ReadSingle();
                double z = binaryReader.ReadSingle();
                var luminance = binaryReader.ReadByte();
                var cartesian3DPoint = new Cartesian3DPoint(x, y, z);
                if (scanPointFormatType == PointFormatType.XYZAndLuminance)
                    array[pointIndex] = new Cartesian3DPointAndLuminance(cartesian3DPoint, luminance);
                else
                    array[pointIndex] = cartesian3DPoint;

                pointIndex++;
            }
        }

        IEnumerable<I3DPoint> result = array;
        return result;
    }

    /// <summary>
    /// Sends the request and blocks for the matching event, up to timeOutMs.
    /// </summary>
    private void SendRequestAndAwaitEvent<T>(IRequestData requestData, int timeOutMs, out T eventData) where T : class, IEventData
    {
        Connection.SendRequestAndWaitForEvent(requestData, deviceHandler2, timeOutMs, out eventData);
    }

    private void AwaitEvent<T>(out T eventData) where T : class, IEventData
    {
        Connection.WaitForEvent(deviceHandler2, out eventData);
    }

    private void SendRequest(IRequestData requestData)
    {
        Connection.SendRequest(requestData, deviceHandler2);
    }

    private void SendRequestForResponse<T>(IRequestData requestData, out T responseData) where T : class, IResponseData
    {
        Connection.SendRequest(requestData, deviceHandler2, out responseData);
    }

    private void LogEventStatus(object sender, FiHeader headFi, IEventData eventData)
    {
        eventData.GetType();
        _ = headFi.RequestStatus == 0;
    }

    /// <summary>
    /// Events that arrive while the host is not online are dropped without any handling.
    /// </summary>
    private void InterpretEvent(FiHeader headFi, IEventData eventData)
    {
        if (instrumentHost.ConnectionState != ConnectionState.Online) return;

        var type = eventData.GetType();

        // A zero status goes to the type dispatch below. Types are compared exactly, so subclasses
        // of these event types fall through and are ignored.
        if (headFi.RequestStatus == 0)
        {
            if (type == typeof(MeasureCompleteEvent2))
            {
                var measureCompleteEvent = (MeasureCompleteEvent2)eventData;
                // MeasureComplete and MeasureUpdate share one handler, and the flag tells it
                // whether the measurement is final.
                HandleMeasureComplete(true, measureCompleteEvent.Data);
                return;
            }

            if (type == typeof(MeasureUpdateEvent2))
            {
                var measureUpdateEvent = (MeasureUpdateEvent2)eventData;
                HandleMeasureComplete(false, measureUpdateEvent.Data);
                return;
            }

            // Face-change completion needs no action here.
            if (type == typeof(ChangeFaceCompleteEvent2))
                return;
            if (type == typeof(BubbleTiltUpdateEvent2))
            {
                var bubbleTiltUpdateEvent = (BubbleTiltUpdateEvent2)eventData;
                ApplyTilt(bubbleTiltUpdateEvent.BubbleTilt);
                return;
            }

            if (type == typeof(TrackingEvent2))
            {
                var trackingEvent = (TrackingEvent2)eventData;
                ProcessMeasurement(trackingEvent.Data);
                return;
            }

            if (type == typeof(InstrumentStatusEvent2))
            {
                var instrumentStatusEvent = (InstrumentStatusEvent2)eventData;
                ApplyInstrumentStatus(instrumentStatusEvent);
                return;
            }

            // These completion events are accepted without further action.
            if (type == typeof(JoystickTurnCompleteEvent2) || type == typeof(TurnToCompleteEvent2) || type == typeof(TiltCalibrationCompleteEvent2) || type == typeof(TrackerCollimationErrorCalcCompleteEvent) ||
                type == typeof(SearchCompleteEvent))
                return;
            if (type == typeof(ScanUpdateEvent))
            {
                var scanUpdateEvent = (ScanUpdateEvent)eventData;
                QueueScanUpdate(scanUpdateEvent);
                return;
            }

            if (type == typeof(ScanComplete3Event))
            {
                var scanCompleteEvent = (ScanComplete3Event)eventData;
                HandleScanComplete(scanCompleteEvent);
                return;
            }

            if (type == typeof(PanoramaUpdateEvent))
            {
                var panoramaUpdateEvent = (PanoramaUpdateEvent)eventData;
                EnqueuePanoramaUpdate(panoramaUpdateEvent);
                return;
            }

            if (type == typeof(PanoramaCompleteEvent))
            {
                var panoramaCompleteEvent = (PanoramaCompleteEvent)eventData;
                OnPanoramaComplete(panoramaCompleteEvent);
                return;
            }

            // Any successful event type not listed above is ignored.
            return;
        }

        // The ids checked below come from this header-built event. If the incoming event is itself
        // an ErrorEvent, its own ErrorInfo is used for the exception instead.
        var commandFinishedEvent = new ErrorEvent(headFi);
        var errorEvent = commandFinishedEvent;
        if (type == typeof(ErrorEvent)) errorEvent = (ErrorEvent)eventData;

        // The three id pairs checked here are (2,49), (18,14) and (1,14). They differ, so at most
        // one of the branches runs.
        if (commandFinishedEvent.EventFiHeader.MessageId == 2
            && commandFinishedEvent.EventFiHeader.InterfaceId == 49)
        {
            // On an abort, waits until the event queue is idle before the error is reported.
            if (commandFinishedEvent.EventFiHeader.RequestStatus == RequestStatus.Aborted) eventQueue.WaitForIdle();

            ReportError(instrumentHost.MapToException(commandFinishedEvent.EventFiHeader.RequestStatus, errorEvent.ErrorInfo,
                Connection.RootCauses));
        }

        // Reports the failure through the scan path, with completion status b.
        if (commandFinishedEvent.EventFiHeader.MessageId == 18
            && commandFinishedEvent.EventFiHeader.InterfaceId == 14)
            ReportScanError(
                instrumentHost.MapToException(commandFinishedEvent.EventFiHeader.RequestStatus, errorEvent.ErrorInfo,
                    Connection.RootCauses), ScanCompletionStatus.b);

        if (commandFinishedEvent.EventFiHeader.MessageId != 1 ||
            commandFinishedEvent.EventFiHeader.InterfaceId != 14)
            return;

        // The sensor error is raised on a separate task, so the stop-tracking request below is not
        // delayed by listeners.
        Task.Run(delegate { instrumentHost.FireSensorError(commandFinishedEvent); });
        // If the emergency stop fails, the failure is logged and not rethrown, so event handling
        // carries on.
        try
        {
            var stopTrackingRequest = new StopTrackingRequest2();
            SendRequest(stopTrackingRequest);
        }
        catch (Exception e)
        {
            instrumentHost.ErrorLog(Brimeto.Brasatec.DriverCommon.Logger.GetMethodName("InterpretImClientFiEvent"),
                e, "Emergency tracking stop failed");
        }
    }

    /// <summary>
    /// Returns at once to the caller. Each event then runs on its own thread-pool task, so two
    /// events may be interpreted at the same time or out of arrival order.
    /// </summary>
    private void DispatchEventAsync(object sender, FiHeader headFi, IEventData eventData)
    {
        Task.Run(delegate { InterpretEvent(headFi, eventData); });
    }

    private bool IsUnknownScan(FileInfo scanUpdateInfo)
    {
        // Returns true when the file number, cast to int, is not among the known scan indices.
        return !scanIndices.Contains((int)scanUpdateInfo.FileNumber);
    }

    public enum ToggleState
    {
        Off,
        On
    }

    /// <summary>
    /// Level starts at 1, while Low and High start at zero.
    /// </summary>
    private class CameraParameters
    {
        public WhiteBalanceType BalanceType;

        public int Level = 1;

        public int Low;

        public int High;
    }
}
