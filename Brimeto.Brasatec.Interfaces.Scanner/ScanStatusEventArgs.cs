using System;
using Brimeto.Brasatec.Interfaces.Files;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities.Point;
using Brimeto.Brasatec.Interfaces.Utilities.Time;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>Provides data for scan status events.</summary>
    public class ScanStatusEventArgs : EventArgs
    {
        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.ScanStatusEventArgs class.
        /// </summary>
        public ScanStatusEventArgs()
        {
            // Matches the scan progress event data: no estimate and zero progress until told
            // otherwise.
            this.Estimate = null;
            this.PercentageDone = 0;
        }

        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.ScanStatusEventArgs class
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
        public ScanStatusEventArgs(IScanEstimate scanEstimate, double percentage)
        {
            // Null is refused so that Estimate is null only when the percentage-only constructor
            // or the parameterless one was used.
            if (scanEstimate == null)
            {
                throw new ArgumentNullException("scanEstimate", "Use another constructor");
            }

            // Fraction from 0 to 1 inclusive, so 0.25 stands for a quarter done; a NaN value is
            // not caught by this comparison.
            if (percentage < 0 || percentage > 1)
            {
                throw new ArgumentOutOfRangeException("percentage", "Should be between 0 and 1");
            }

            this.Estimate = scanEstimate;
            this.PercentageDone = percentage;
        }

        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.ScanStatusEventArgs class 
        /// with the specified percentage of project progress (in normalized form between 0 and 1).
        /// </summary>
        /// <param name="percentage">
        /// A <see cref="Double"/> value representing the percentage of scan progress (as a decimal fraction between 0 and 1).
        /// </param>
        /// <exception cref="ArgumentOutOfRangeException">
        /// <paramref name="percentage"/> is less than 0 or greater than 1.
        /// </exception>
        public ScanStatusEventArgs(double percentage)
        {
            // The range check here repeats the one in the estimate constructor, so a change to the
            // allowed range has to be made in both.
            if (percentage < 0 || percentage > 1)
            {
                throw new ArgumentOutOfRangeException("percentage", "Should be between 0 and 1");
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
