namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
  using Brimeto.Brasatec.Interfaces.Tilt;
  using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

  /// <summary>
  /// <c>ITiltObservation</c> contains the results of a tilt measurement.
  /// </summary>
  public class TiltObservation : ITiltObservation
  {
    /// <summary>
    /// Creates a new <see cref="TiltObservation"/> with the set of values.
    /// </summary>
    /// <param name="trunnion">Measured trunnion axis tilt value.</param>
    /// <param name="sighting">Measured line of sight tilt value.</param>
    /// <param name="tiltState">Current state of the tilt.</param>
    public TiltObservation(double trunnion, double sighting, TiltState tiltState)
    {
      // Stored exactly as given, with no range check or unit conversion; the units are those of
      // the driver that creates the observation.
      Trunnion = trunnion;
      Sighting = sighting;
      // The state is kept alongside both readings and is the caller's only indication of whether
      // Trunnion and Sighting are valid.
      State = tiltState;
    }

    /// <summary>
    /// Gets the measured forward to backward inclination angle relative to the local level plane.
    /// </summary>
    public double Trunnion { get; private set; }

    /// <summary>
    /// Gets the measured left to right inclination angle relative to the local level plane.
    /// </summary>
    public double Sighting { get; private set; }

    /// <summary>
    /// Gets the state of the two axis tilt measurements.
    /// </summary>
    public TiltState State { get; private set; }
  }
}
