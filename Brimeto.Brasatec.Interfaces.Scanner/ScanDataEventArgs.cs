using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities.Point;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>Provides data for scan data received events.</summary>
    public class ScanDataEventArgs : EventArgs
    {
        /// <summary>Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.ScanDataEventArgs class.</summary>
        /// <param name="points">
        /// An <see cref="IEnumerable{T}"/> of <see cref="I3DPoint"/> of the data portion of the scan set.
        /// </param>
        /// <param name="format">The <see cref="PointFormatType"/> of the data portion of the scan.</param>
        public ScanDataEventArgs(IEnumerable<I3DPoint> points, PointFormatType format)
        {
            // A null sequence is rejected here rather than leaving PointSet null for every handler
            // to check; an empty sequence is accepted and gives an empty set.
            if (points == null)
            {
                throw new ArgumentNullException("Points");
            }

            // ToArray takes a snapshot, so a lazy or reused source is enumerated once and later
            // changes to it do not reach handlers.
            this.PointSet = new Collection<I3DPoint>(points.ToArray());
            // The format is not checked against the point types in the set; it is stored exactly
            // as passed.
            this.PointFormatType = format;
        }

        /// <summary>Gets the data portion of the received scan set.</summary>
        public IEnumerable<I3DPoint> PointSet { get; private set; }

        /// <summary>Gets the <see cref="PointFormatType"/> of the data portion of the received scan set.</summary>
        public PointFormatType PointFormatType { get; private set; }
    }
}
