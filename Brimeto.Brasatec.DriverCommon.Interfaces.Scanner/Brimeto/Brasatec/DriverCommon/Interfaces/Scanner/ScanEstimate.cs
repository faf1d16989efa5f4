using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Utilities.Time;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Scanner
{
	/// <summary>
	/// Data object represents estimated scan's time points.
	/// </summary>
	public class ScanEstimate : IScanEstimate
	{
		/// <summary>
		/// All counts start at zero, with an empty time estimate.
		/// </summary>
		public ScanEstimate()
		{
			TimeEstimate = new TimeEstimate();
			PointsNumberPredicted = 0;
			PointsNumberScanned = 0;
			PointsNumberRemaining = 0;
		}

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="timeEstimate">Estimated scan time.</param>
		/// <param name="scanned">Num of already scanned points.</param>
		/// <param name="remaining">Num of remaining points to scan.</param>
		/// <param name="predicted">Num of predicted points for scan.</param>
		public ScanEstimate(TimeEstimate timeEstimate, int scanned, int remaining, int predicted)
		{
			TimeEstimate = timeEstimate;
			PointsNumberScanned = scanned;
			PointsNumberRemaining = remaining;
			PointsNumberPredicted = predicted;
		}

		/// <summary>
		/// Constructor. Using if predicted time is known but not the predicted points number.
		/// </summary>
		/// <param name="predictedTime">Predicted time for scan in time span format.</param>
		/// <param name="predictedPoints">Num of predicted points for scan.</param>
		public ScanEstimate(System.TimeSpan predictedTime, int predictedPoints)
		{
			// Scanned and remaining stay zero here, so only the prediction is known. For example,
			// a 90 second, 5000 point prediction gives counts of 0, 0 and 5000.
			TimeEstimate = new TimeEstimate(predictedTime);
			PointsNumberScanned = 0;
			PointsNumberRemaining = 0;
			PointsNumberPredicted = predictedPoints;
		}

		#region IScanEstimate Members

		/// <summary>
		/// Time estimation data.
		/// </summary>
		public ITimeEstimate TimeEstimate { get; private set; }

		/// <summary>
		/// Num of remaining points to scan.
		/// </summary>
		public int PointsNumberRemaining { get; private set; }

		/// <summary>
		/// Num of already scanned points.
		/// </summary>
		public int PointsNumberScanned { get; private set; }

		/// <summary>
		/// Num of predicted points for scan.
		/// </summary>
		public int PointsNumberPredicted { get; private set; }

		#endregion
	}
}
