using System;
using Brimeto.Brasatec.Interfaces.Utilities.Time;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>Provides data for scan progress events.</summary>
    public class ScanProgressEventArgs : EventArgs
    {
        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.ScanProgressEventArgs class.
        /// </summary>
        public ScanProgressEventArgs()
        {
            // Zero progress with no estimate is the starting value; handlers must expect Estimate
            // to be null.
            this.Estimate = null;
            this.PercentageDone = 0;
        }

        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.ScanProgressEventArgs class
        /// with the specified percentage of project progress (in normalized form between 0 and 1).
        /// </summary>
        /// <param name="scanEstimate">The total <see cref="IScanEstimate"/> for the scan.</param>
        /// <param name="percentage">
        /// A <see cref="Double"/> value representing the percentage of scan progress (as a decimal fraction between 0 and 1).
        /// </param>
        /// <exception cref="ArgumentNullException">
        /// <paramref name="scanEstimate"/> is <c>null</c>.
        /// </exception>
        /// <exception cref="ArgumentOutOfRangeException">
        /// <paramref name="percentage"/> is less than 0 or greater than 1.
        /// </exception>
        public ScanProgressEventArgs(IScanEstimate scanEstimate, double percentage)
        {
            // A null estimate is refused here so that callers without one must use the
            // percentage-only constructor, which sets Estimate to null explicitly.
            if (scanEstimate == null)
            {
                throw new ArgumentNullException("scanEstimate", "Use another constructor.");
            }

            // Percentage is a fraction, so 0.5 means half done and 50 throws. NaN fails both
            // comparisons and so gets through this check.
            if (percentage < 0 || percentage > 1)
            {
                throw new ArgumentOutOfRangeException("percentage", "Should be between 0 and 1.");
            }

            this.Estimate = scanEstimate;
            this.PercentageDone = percentage;
        }

        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.ScanProgressEventArgs class
        /// with the specified percentage of project progress (in normalized form between 0 and 1).
        /// </summary>
        /// <param name="percentage">
        /// A <see cref="Double"/> value representing the percentage of scan progress (as a decimal fraction between 0 and 1).
        /// </param>
        /// <exception cref="ArgumentOutOfRangeException">
        /// <paramref name="percentage"/> is less than 0 or greater than 1.
        /// </exception>
        public ScanProgressEventArgs(double percentage)
        {
            // Same range check as the two-argument constructor; both ends are inclusive, so
            // exactly 0 and exactly 1 are accepted.
            if (percentage < 0 || percentage > 1)
            {
                throw new ArgumentOutOfRangeException("percentage", "Should be between 0 and 1.");
            }

            this.Estimate = null;
            this.PercentageDone = percentage;
        }

        /// <summary>
        /// Gets the total scan estimate for completion of the scan.
        /// </summary>
        public IScanEstimate Estimate { get; private set; }

        /// <summary>
        /// Gets the percentage of project progress (in normalized form between 0 and 1).
        /// </summary>
        public double PercentageDone { get; private set; }
    }
}
