namespace Brimeto.Brasatec.DriverCommon.Interfaces.Calibration
{
    public partial class CalibrationRunner
    {
        /// <summary>
        /// Puts every step of the runner back into its initial state.
        /// </summary>
        public void Reset()
        {
            foreach (var step in _steps)
            {
                ((CalibrationStep) step).Reset();
            }
        }
    }
}
