namespace Brimeto.Brasatec.Interfaces.Tilt
{
    /// <summary>
    /// The tilt of the instrument: its state and the inclination along the trunnion and the
    /// sighting axis, in radians.
    /// </summary>
    public class LevelTilt
    {
        public LevelTilt(TiltState state, double trunnion, double sighting)
        {
            State = state;
            Trunnion = trunnion;
            Sighting = sighting;
        }

        public TiltState State { get; private set; }

        public double Trunnion { get; private set; }

        public double Sighting { get; private set; }
    }
}
