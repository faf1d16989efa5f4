/*
 * Stores a single RMS value as an observation of type ObservationType.Rms, fixed by the
 * constructor and exposed read-only.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class RmsObservation : IRmsObservation
    {
        private double rms;

        public RmsObservation(double rms)
        {
            Rms = rms;
        }

        public ObservationType ObservationType => ObservationType.Rms;

        public double Rms
        {
            get => rms;
            private set => rms = value;
        }
    }
}
