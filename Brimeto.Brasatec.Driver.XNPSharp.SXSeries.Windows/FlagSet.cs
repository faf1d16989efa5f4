/*
 * Holds public boolean status fields with no methods or checks, so callers set and read each flag
 * directly.
 */
namespace DeviceMessages;

/// <summary>
/// Fourteen independent flags, all false by default.
/// </summary>
internal class FlagSet
{
    public bool FirstFlag;

    public bool TrackingRunning;

    public bool TiltRunning;

    public bool FourthFlag;

    public bool Scanning;

    /// <summary>
    /// The class does not tie this to Scanning; any combination can be stored.
    /// </summary>
    public bool ScanPaused;

    public bool MeasurementRunning;

    public bool TurnToRunning;

    public bool JoystickRunning;

    public bool TenthFlag;

    public bool EleventhFlag;

    public bool PanoramaRunning;

    public bool SearchRunning;

    public bool FourteenthFlag;
}
