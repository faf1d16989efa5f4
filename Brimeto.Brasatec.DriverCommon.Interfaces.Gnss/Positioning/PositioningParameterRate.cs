/*
 * Holds the current position output rate together with the list of offered rates, reported as
 * PositioningParameterType.Rate. The constructor's first argument becomes the starting rate.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class PositioningParameterRate : IPositioningParameterRate
    {
        private PositionRate rate;
        private PositionRate[] supportedRates;

        /// <summary>
        /// Calling with no arguments leaves rates empty, so rates[0] throws
        /// IndexOutOfRangeException. The array is kept by reference, so later edits to an array the
        /// caller passed show up in the listing.
        /// </summary>
        public PositioningParameterRate(params PositionRate[] rates)
        {
            rate = rates[0];
            SupportedRates = rates;
        }

        private PositionRate[] SupportedRates
        {
            get => supportedRates;
            set => supportedRates = value;
        }

        public PositioningParameterType Type => PositioningParameterType.Rate;

        public virtual PositionRate Rate
        {
            get => rate;
            set => rate = value;
        }

        /// <summary>
        /// The iterator reads SupportedRates only when enumerated, and the result does not depend
        /// on the current Rate.
        /// </summary>
        public IEnumerable<PositionRate> ListSupportedPositionRates()
        {
            foreach (PositionRate supportedRate in SupportedRates)
            {
                yield return supportedRate;
            }
        }

    }
}
