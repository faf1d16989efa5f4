using Brimeto.Brasatec.Interfaces.Utilities.Time;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>Defines a scan estimate.</summary>
    public interface IScanEstimate
    {
        /// <summary>Gets an estimation of time remaining.</summary>
        ITimeEstimate TimeEstimate { get; }

        /// <summary>Gets the number of remaining points to be acquired as per the current scan parameter settings.</summary>
        int PointsNumberRemaining { get; }

        /// <summary>Gets the number of points scanned thus far.</summary>
        int PointsNumberScanned { get; }

        /// <summary>Gets the predicted total number of points to be recovered.</summary>
        int PointsNumberPredicted { get; }
    }
}
