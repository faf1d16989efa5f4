/*
 * Holds a velocity as three components X, Y and Z, reported as ObservationType.RTXVelocity. The
 * constructor fixes them, and the private setters keep them unchanged afterwards.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class RTXVelocityObservation : IRTXVelocityObservation
    {
        private double x;
        private double y;
        private double z;

        /// <summary>
        /// Arguments map one-to-one to X, Y and Z in that order and are stored without scaling or
        /// checks.
        /// </summary>
        public RTXVelocityObservation(double x, double y, double z)
        {
            X = x;
            Y = y;
            Z = z;
        }

        public ObservationType ObservationType => ObservationType.RTXVelocity;

        public double X
        {
            get => this.x;
            private set => this.x = value;
        }

        public double Y
        {
            get => this.y;
            private set => this.y = value;
        }

        public double Z
        {
            get => this.z;
            private set => this.z = value;
        }
    }
}
