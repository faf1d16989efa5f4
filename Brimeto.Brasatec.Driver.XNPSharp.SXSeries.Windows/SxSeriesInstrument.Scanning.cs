/*
 * Runs scan sessions on the instrument: it estimates scan time for rectangular or polygonal
 * frames, starts, stops, suspends and resumes scans, and pulls the finished scan files into the
 * scanner interface. Incoming scan update events are queued, and the queue worker's
 * OnWorkItemProcessed hands each one to ProcessScanUpdate, which downloads that update's file,
 * records its number in scanIndices and fires progress events. On the completion event,
 * HandleScanComplete waits for the queue to drain, compares the recorded file numbers with the
 * reported count, re-reads listed files with retries on a mismatch, then reports the result. The
 * fields pointFormat, scanFileName and scanIndices are shared; the start methods set or clear them
 * before any file arrives.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Brimeto.Core.FileTransfer;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Point;
using Brimeto.Brasatec.Interfaces.Utilities.Time;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using Brimeto.Types;
using Brimeto.Xnp.Common.HelpClasses;

namespace DeviceMessages
{
	internal partial class SxSeriesInstrument : Brimeto.Brasatec.Driver.XNPCommon.WelvotroInstrument
	{
		/// <summary>
		/// Throws unless the frame exposes a non-null bounding rectangle, and returns only the
		/// estimation carried in the device's response.
		/// </summary>
		private ScanProgress CreateRectangularScanRequest(IFrame frame, IScanResolution resolution)
		{
			IFrameRectangular boundingRectangle = null;
			if (frame is IFrameBounds)
			{
				boundingRectangle = ((IFrameBounds)frame).BoundingFrame;
			}
			if (boundingRectangle == null)
			{
				throw new Exception("The scanner supports only frames providing a bounding rectangular frame.");
			}

			var reqEvt = new EstimateScanTimeRectangularRequest() { Resolution = MapResolutionToPreset(resolution), PointFormat = PointFormat.Default };

			var isConstantAzRes = frame.FrameType == FrameType.Zonal;


			var minHa = boundingRectangle.UpperLeftCorner.HorizontalAngle;
			var minVa = boundingRectangle.UpperLeftCorner.VerticalAngle;
			var maxHa = boundingRectangle.LowerRightCorner.HorizontalAngle;
			var maxVa = boundingRectangle.LowerRightCorner.VerticalAngle;



			// For non-zonal frames, a left angle larger than the right one means the range wraps
			// through zero, so 2π is added to the right edge; for example, minHa 6.0 and maxHa 0.5
			// become a span from 6.0 to about 6.783.
			if (isConstantAzRes == false)
			{
				if (minHa > maxHa)
				{
					maxHa += System.Math.PI * 2;
				}

				reqEvt.UpperLeftCorner = new DualAxisValue((TD64)minHa, (TD64)minVa);
				reqEvt.LowerRightCorner = new DualAxisValue((TD64)maxHa, (TD64)maxVa);
			}
			else
			{
				// For zonal frames the corners are swapped so the span runs from maxHa up to
				// minHa, with 2π added when minHa is smaller; for example, min 1 and max 2 give a
				// span from 2 to about 7.283.
				if (minHa < maxHa)
				{
					minHa += System.Math.PI * 2;
				}

				reqEvt.UpperLeftCorner = new DualAxisValue((TD64)maxHa, (TD64)minVa);
				reqEvt.LowerRightCorner = new DualAxisValue((TD64)minHa, (TD64)maxVa);
			}

			EstimateScanTimeRectangularResponse resp;
			this.SendRequestForResponse(reqEvt, out resp);
			return resp.Estimation;
		}


		private ScanProgress CreatePolygonalScanRequest(IFramePolygonal frame, IScanResolution resolution)
		{
			// The array is sized by one enumeration and filled by a second, so VertexList must
			// yield the same vertices both times, in the order the device should receive them.
			DualAxisValue[] vertices = new DualAxisValue[frame.VertexList.Count()];
			int i = 0;
			foreach (HaVaAngles v in frame.VertexList)
			{
				DualAxisValue a = new DualAxisValue((TD64)v.HorizontalAngle, (TD64)v.VerticalAngle);
				vertices[i++] = a;
			}

			var evt = new EstimateScanTimePolygonalRequest()
			{
				Resolution = MapResolutionToPreset(resolution),
				PointFormat = PointFormat.Default,
				Vertices = vertices
			};
			EstimateScanTimePolygonalResponse resp;
			this.SendRequestForResponse(evt, out resp);
			return resp.Estimation;
		}

		internal void ConfigureScan(double haUpperLeft, double vaUpperleft, double haLowerRight, double vaLowerRight, PointFormatType pointFormat, IScanResolution resolution)
		{
			// Stored so that ReadScanHeader can decode the downloaded files with this format
			// later.
			this.pointFormat = pointFormat;
			// Same wrap-through-zero rule as the non-zonal estimate: the right edge is raised by
			// 2π when the left angle is larger.
			if (haUpperLeft > haLowerRight)
			{
				haLowerRight += 2 * Math.PI;
			}
			var reqEvt = new StartScanRectangularFrameRequest()
			{
				UpperLeftCorner = new DualAxisValue((TD64)haUpperLeft, (TD64)vaUpperleft),
				LowerRightCorner = new DualAxisValue((TD64)haLowerRight, (TD64)vaLowerRight),
				PointFormat = PointFormat.Default,
				Resolution = MapResolutionToPreset(resolution)
			};
			StartScanRectangularFrameResponse resp;
			this.SendRequestForResponse(reqEvt, out resp);
			// ReadAllScanHeaders later uses this header file name to list the scan's files, and
			// the cleared index list gives the new scan's count check a clean start.
			scanFileName = (string)resp.ScanHeaderFileName;
			scanIndices.Clear();
		}

		internal void SetScanVertices(IEnumerable<HaVaAngles> vertices, PointFormatType pointFormat, IScanResolution resolution)
		{
			// Works like ConfigureScan, but for a polygon; vertices are sent in enumeration order.
			this.pointFormat = pointFormat;

			DualAxisValue[] polygon = new DualAxisValue[vertices.Count()];
			int i = 0;
			foreach (HaVaAngles v in vertices)
			{
				DualAxisValue a = new DualAxisValue((TD64)v.HorizontalAngle, (TD64)v.VerticalAngle);
				polygon[i++] = a;
			}

			var ScanSetupProjectEvent = new StartScanPolygonalRequest()
			{
				PointFormat = PointFormat.Default,
				Resolution = MapResolutionToPreset(resolution),
				Vertices = polygon
			};
			StartScanPolygonalResponse resp;
			this.SendRequestForResponse(ScanSetupProjectEvent, out resp);
			scanFileName = (string)resp.ScanHeaderFileName;
			scanIndices.Clear();
		}

		internal void CancelScan()
		{
			StopScanResponse resp;
			this.SendRequestForResponse(new StopScanRequest(), out resp);
			// Updates that are queued but not yet processed are discarded, so no file reads follow
			// the stop request.
			scanQueue.ClearWorkItems();
		}

		internal void ReportScanError(BrasatecException exception, ScanCompletionStatus scanCompletionStatus)
		{
			// A null exception means no error; HandleScanComplete passes null when the tilt status
			// is clean.
			CloudScanner staticScanner = instrumentHost.GetInterfaceInternal<CloudScanner>();
			staticScanner.HandleScanCompletion(exception, scanCompletionStatus);
		}

		internal void RequestScannerReset()
		{
			SuspendScanResponse resp;
			this.SendRequestForResponse(new SuspendScanRequest(), out resp);
		}

		internal void QueryScanFileName()
		{
			ResumeScanV2Response resp;
			this.SendRequestForResponse(new ResumeScanV2Request(), out resp);
			// Only the header file name is refreshed here; scanIndices keeps the file numbers
			// already read.
			scanFileName = (string)resp.ScanHeaderFileName;
		}

		/// <summary>
		/// Downloads one scan file into memory, decodes it with the stored pointFormat and fires it
		/// as scan data; its number is added to scanIndices only after all of this succeeds.
		/// </summary>
		private void ReadScanHeader(CloudScanner scanner, FileInfo info)
		{
			if (scanner == null)
			{
				throw new ArgumentNullException("scanner");
			}

			// Nothing ever sets this handle, so each WaitOne acts as a one-second pause while
			// polling the connection; if the host reports Disconnected, the method returns without
			// reading or recording the file.
			ManualResetEvent waitHandle = new ManualResetEvent(false);
			while (this.Connection.IsConnected == false)
			{
				waitHandle.WaitOne(1000);
				if (this.instrumentHost.ConnectionState == ConnectionState.Disconnected)
				{
					return;
				}
			}

			try
			{
				using (MemoryStream stream = new MemoryStream())
				{
					using (BinaryWriter writer = new BinaryWriter(stream))
					{
						new FileTransferDevice(deviceHandler2).ReadFileFromDevice(FileArea.Scan, (string)info.FileName, writer);
						stream.Position = 0;  // rewind
						IEnumerable<I3DPoint> collection;
						collection = ReadScanPoints(stream, pointFormat);
						scanner.FireScanDataEvent(collection, pointFormat);
					}
				}

				scanIndices.Add((int)info.FileNumber);
			}
			catch (Exception e)
			{
				instrumentHost.ErrorLog("ReadScanHeader", e, "", "");
			}
		}

		private void ProcessScanUpdate(CloudScanner scanner, ScanUpdateEvent update)
		{
			ScanProgress scanUpdate = update.Estimation;
			int uiTotalPoints = (int)scanUpdate.PointsScanned;
			int predictedPoints = (int)scanUpdate.PredictedPoints;
			int remainingPoints = predictedPoints - uiTotalPoints;
			int elapseTime = (int)scanUpdate.ElapsedTime;
			int totalScanTime = (int)scanUpdate.PredictedDuration;
			int remainingTime = totalScanTime - elapseTime;

			TimeEstimate timeEstimate = new TimeEstimate(TimeSpan.FromMilliseconds(elapseTime), TimeSpan.FromMilliseconds(remainingTime), TimeSpan.FromMilliseconds(totalScanTime));

			ScanEstimate estimate = new ScanEstimate(timeEstimate, uiTotalPoints, remainingPoints, predictedPoints);

			// Progress is the time ratio; for example, 30000 ms elapsed of 120000 ms gives 0.25. A
			// zero predicted duration gives 0, and the result is clamped to the range 0 to 1.
			double percent = totalScanTime == 0 ? 0 : ((double)elapseTime / (double)totalScanTime);

			if (percent < 0)
			{
				percent = 0;
			}

			if (percent > 1.0)
			{
				percent = 1.0;
			}

			// The file is read before the status event fires, so listeners see the data ahead of
			// the matching progress.
			ReadScanHeader(scanner, new FileInfo(update.FileNumber, update.FileName));

			scanner.FireScanStatusUpdateEvent(estimate, percent);

			// Once the device predicts no points remaining, a background task keeps extrapolating
			// the time progress until scanning ends.
			if (remainingPoints == 0)
			{
				Task.Run(() => MonitorScanEstimate(estimate));
			}
		}

		/// <summary>
		/// Every 500 ms, adds the wall-clock time since the last update to its reported elapsed
		/// time. For example, 100 s elapsed of 120 s predicted becomes 105/120 ≈ 0.875 after 5 s.
		/// The loop ends when the scanner leaves the scanning state or the ratio reaches 1.
		/// </summary>
		private void MonitorScanEstimate(IScanEstimate estimate)
		{
			DateTime updateReceived = DateTime.Now;
			ManualResetEvent waitHandle = new ManualResetEvent(false);
			CloudScanner scanStatus = instrumentHost.GetInterfaceInternal<CloudScanner>();
			while (scanStatus.ScanningState != ScanState.NotScanning)
			{
				waitHandle.WaitOne(500);
				TimeSpan delta = DateTime.Now - updateReceived;
				TimeSpan lastDuration = estimate.TimeEstimate.PredictedDuration;
				TimeSpan elapsedTime = estimate.TimeEstimate.TimeElapsed;

				double adjElapsedTime = delta.TotalMilliseconds + elapsedTime.TotalMilliseconds;
				double adjCompTime = lastDuration.TotalMilliseconds;
				double adjRemaining = adjCompTime - adjElapsedTime;
				double adjustedPercentComplete = adjElapsedTime / adjCompTime;

				TimeEstimate te = new TimeEstimate(TimeSpan.FromMilliseconds(adjElapsedTime), TimeSpan.FromMilliseconds(adjRemaining), TimeSpan.FromMilliseconds(adjCompTime));
				ScanEstimate adjustedEstimate = new ScanEstimate(te, estimate.PointsNumberScanned, estimate.PointsNumberRemaining, estimate.PointsNumberPredicted);

				if (adjustedPercentComplete > 1)
				{
					adjustedPercentComplete = 1;
				}

				if (adjustedPercentComplete < 0)
				{
					adjustedPercentComplete = 0;
				}

				scanStatus.FireScanStatusUpdateEvent(adjustedEstimate, adjustedPercentComplete);
				if (adjustedPercentComplete >= 1)
				{
					break;
				}
			}
		}

		private IEnumerable<FileInfo> ReadFileEntries(string version, FileArea area, string fileName)
		{
			UpdateInfoList resp = new UpdateInfoList();
			// ReadUpdateInfoList fills the list in place, and its entries become the result.
			this.ReadUpdateInfoList(resp, version, area, fileName);
			return resp.UpdateInfos;
		}

		/// <summary>
		/// Reads every listed file for the current scan that IsUnknownScan passes. Read failures
		/// are logged inside ReadScanHeader rather than thrown, so the method returns true whenever
		/// it completes.
		/// </summary>
		internal bool ReadAllScanHeaders()
		{
			IEnumerable<FileInfo> results = ReadFileEntries("Xnp_0205", FileArea.Scan, scanFileName);

			CloudScanner scanner = instrumentHost.GetInterfaceInternal<CloudScanner>();

			foreach (FileInfo info in results.Where(IsUnknownScan))
			{
				ReadScanHeader(scanner, info);
			}

			return true;
		}

		private void VerifyScanCount(int expectedCount)
		{
			// The check passes only when the count of recorded numbers equals both their maximum
			// and the expected count; for example, {1,2,3} with 3 expected passes, while {1,3}
			// fails because the maximum 3 is not the count 2. An empty list passes only when 0
			// files are expected.
			int total = scanIndices.Count();
			if ((total == 0 ? 0 : scanIndices.Max()) == total)
			{
				if (total == expectedCount)
				{
					return;
				}
			}

			Func<bool> tryAgain = ReadAllScanHeaders;
			// Recovery re-runs ReadAllScanHeaders through the host's retry helper with a count of
			// 3.
			instrumentHost.RetryRecover(3, tryAgain);
		}

		private void QueueScanUpdate(ScanUpdateEvent scanUpdateEvent)
		{
			// The queue worker processes each update later, through OnWorkItemProcessed.
			scanQueue.QueueForWork(scanUpdateEvent);
		}

		private void HandleScanComplete(ScanComplete3Event scanCompleteEvent)
		{
			// Waiting for the queue to drain lets every queued file read finish before the count
			// is checked; if the wait fails, the check is skipped but completion is still
			// reported.
			bool success = scanQueue.WaitForIdle();

			if (success)
			{
				VerifyScanCount((int)scanCompleteEvent.FileCount);
			}

			BrasatecException exception = null;
			// A non-zero tilt status turns into a SensorException that goes out with the
			// completion status.
			if ((uint)scanCompleteEvent.TiltAnglesDifferenceStatus != 0u)
			{
				exception = new SensorException(string.Format("Invalid tilt state during scanning. {0}", scanCompleteEvent.TiltAnglesDifferenceStatus));
			}

			ReportScanError(exception, scanCompleteEvent.ScanCompletionStatus);
		}

		private void OnProcessingError(object sender, ProcessingQueueExceptionEventArgs<ScanUpdateEvent> args)
		{
		}

		private void OnWorkItemProcessed(object sender, ProcessingQueueEventArgs<ScanUpdateEvent> args)
		{
			CloudScanner scanner = instrumentHost.GetInterfaceInternal<CloudScanner>();
			ProcessScanUpdate(scanner, args.Work);
		}

		/// <summary>
		/// Preset types map one to one. A preset type with no case here falls through to the
		/// angular check, and any other resolution type throws.
		/// </summary>
		private static ScanResolution MapResolutionToPreset(IScanResolution resolution)
		{
			if (resolution is IResolutionPreset)
			{
				var preset = resolution as IResolutionPreset;
				if (preset != null)
				{
					switch (preset.PresetType)
					{
						case PresetType.Low:
							{
								return ScanResolution.Low;
							}
						case PresetType.Default:
							{
								return ScanResolution.Normal;
							}
						case PresetType.High:
							{
								return ScanResolution.High;
							}
						case PresetType.Highest:
							{
								return ScanResolution.Highest;
							}
					}
				}
			}

			var resolutionAngular = resolution as IResolutionAngular;
			if (resolutionAngular != null)
			{
				double[] intervals = new double[]
				{
					0.001, 0.0005, 0.00025, 0.000125
				};

				var currentEpsilon = double.MaxValue;
				var choosenIndex = int.MaxValue;
				// The interval nearest to the horizontal component wins; for example, 0.0004 rad
				// lies 0.0006, 0.0001, 0.00015 and 0.000275 from the four intervals, so Normal is
				// chosen. On a tie, the strict comparison keeps the earlier, coarser entry.
				var verticalAngularResolution = resolutionAngular.IntervalInRadian;
				for (var i = 0; i < intervals.Length; i++)
				{
					var epsilon = System.Math.Abs(verticalAngularResolution.HorizontalAngle - intervals[i]);
					if (epsilon < currentEpsilon)
					{
						currentEpsilon = epsilon;
						choosenIndex = i;
					}
				}

				ScanResolution[] mapping = new ScanResolution[]{
					ScanResolution.Low,
					ScanResolution.Normal,
					ScanResolution.High,
					ScanResolution.Highest,
				};

				return mapping[choosenIndex];
			}
			throw new ArgumentOutOfRangeException("Invalid scan resolution type!");
		}
	}
}
