using System;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    /// <summary>
    /// The rest of GnssRtkDriver: the check of the survey settings before a survey starts.
    /// </summary>
    internal partial class GnssRtkDriver
    {
        /// <summary>
        /// A survey needs both a link and a correction source; without either the native survey
        /// could not be set up.
        /// </summary>
        private void CheckSettings(SurveySettings settings)
        {
            if (settings == null)
                throw new ArgumentNullException("settings");
            if (settings.LinkParameter == null)
                throw new ArgumentException("No LinkParameter given", "settings");
            if (settings.CorrectionDataSource == null)
                throw new ArgumentException("No CorrectionDataSource given", "settings");
        }
    }
}
