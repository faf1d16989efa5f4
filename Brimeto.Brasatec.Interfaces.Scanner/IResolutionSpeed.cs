namespace Brimeto.Brasatec.Interfaces.Scanner
{
    using Brimeto.Brasatec;

    /// <summary>
    /// Defines the speed in terms of scans per second with respect to the vertical speed (<see cref="VerticalSpeed"/>).
    /// Both, the vertical speed and the frequency determine the amount of measurements taken during one collection.
    /// </summary>
    /// <remarks>
    /// For example for a scan resolution of 12.5mm in a scan collection range of 30m with a vertical speed of 10 degree/second, 
    /// 432000 points need to be taken. A lower rotation speed will result in less measurements for this scan collection.
    /// Since the nominal speed of the measurement "cannot" be changed, a lower rotation speed will lead to fewer measurements in total.
    /// <para />
    /// <img src="./resources/scanner-speed.png" border="0" alt="Scan speed in Phonebook" />
    /// </remarks>
    public interface IResolutionSpeed : IScanResolution
    {
        /// <summary>
        /// Gets or sets the frequency for the ring scanner in scans per second. Where a scan means 360 degree acquisition. 
        /// </summary>
        /// <remarks>
        /// The value might be something like 1, 1/3, etc.
        /// If user don't like a specific value, Brimeto SDK can define a well-optimized value default value for scanning.
        /// <see cref="FrequencyMin"/> and <see cref="FrequencyMax"/> defines the minimal frequency and maximum frequency values the instrument can operate at. 
        /// <see cref="Frequency"/> defines the current value in the ring scanner in unit of scans per second.
        /// Typical ground instrument might have minimal frequency of 1/4 and maximum of 2/4. A value of 1/4 means 360 degree in 4 seconds.
        /// Typical value is between 1/10, 1/4, 1/3, 1/2, 1, 2, and 3/4.
        /// </remarks>
        double Frequency { get; set;}

        /// <summary>
        /// Gets the minimal frequency for the ring scanner in scans per second. Where a scan means 360 degree acquisition.
        /// </summary>
        /// <remarks>
        /// Out of the box, the minimum and maximum frequency for the instrument who does not support or use other default value is selected. 
        /// If you headings to this page via the scan collection manager, this value shows instrument’s supported frequency that you can use, 
        /// or may be a default value when you do a PUT this might be the value we end up running, however, 
        /// given multiple value configuration for range and resolutions (also the mixing of the three modes), 
        /// there might be an opportunity that we may reduce the frequency to make the data collect better. 
        /// Use the manager to estimate before doing the scan to see what the current settings mean. 
        /// Values for Minimum and Maximum might be 1/10 and 3,
        /// Values for Laser scanners, there might be a negative value indicating a reverse direction (generally AIM should be treated as a laser and can scan -90 degree as well.
        /// The unit is in scans per second
        /// </remarks>
        double FrequencyMin { get; }

        /// <summary>
        /// Gets the maximum frequency for the ring scanner in scans per second. Where a scan means 360 degree acquisition.
        /// </summary>
        /// <remarks>
        /// <see cref="FrequencyMax"/>:<br />
        /// The value might be something like 1, 1/3, etc.<br />
        /// Since each scan has an 360 by 270 degree area for each collect, as long as we can cover the whole area with pre-configured measurements, which unit and scanning behaviour (tilt, for example) is a function of our instrument
        /// </remarks>
        double FrequencyMax { get; }

        /// <summary>
        /// Gets or sets the minimal and maximal value for the current vertical rotation speed of the ring scanner in degree per second.
        /// </summary>
        /// <remarks>
        /// Out of the box, <see cref="VerticalSpeed"/> is read-only. <see cref="VerticalSpeedMin"/> and <see cref="VerticalSpeedMax"/> provide the minimum and maximum value for what the SDK will suggest, already configured as part of the <see cref="IResolutionPreset"/>. Unless these values are published from SDK on this object, this value is read only.
        /// The values are preset already for 3 different profiles (which are named High Density 1X, Medium Density 1x, and Normal Density 1X). 
        /// These three profiles/ presets are pre-configured on 1x frequency, however, 
        /// given multiple value configuration for range and resolutions (also the mixing of the three modes), 
        /// there might be an opportunity that we may reduce the frequency to make the data collect better. 
        /// Use the manager to estimate before doing the scan to see what the current settings mean. 
        /// </remarks>
        double VerticalSpeed { get; set; }

        /// <summary>
        /// Gets the minimal rotation speed of the ring scanner in degree per second.
        /// </summary>
        double VerticalSpeedMin { get; }

        /// <summary>
        /// Gets the maximal rotation speed of the ring scanner in degree per second.
        /// </summary>
        double VerticalSpeedMax { get; }
    }
}
