using System;
using Brimeto.Brasatec.Interfaces.Scanner;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Scanner
{
    /// <summary>
    /// Management the external store of scan data
    /// </summary>
    public class ManagementExternalStorage : IManagementExternalStorage
    {
        #region Private variables
        /// <summary>
        /// Stays null until ScanFileFolder is set; no default folder is supplied.
        /// </summary>
        private String mScanFileFolder;
        #endregion Private variables
        #region Public properties

        /// <summary>
        /// Gets the way to manage the scan data
        /// the data can be manage as flash file system or external storage file system
        /// for ManagementExternalStorage, the data will manage as external storage
        /// </summary>
        public ScanManageType ScanManageType
        {
            get
            {
                // Constant for this class and independent of ScanFileFolder, even while that is
                // still null.
                return ScanManageType.ExternalStorage;
            }
        }

        /// <summary>
        /// Gets or sets the external sotrage scan file path
        /// </summary>
        public String ScanFileFolder
        {
            get
            {
                return mScanFileFolder;
            }
            set
            {
                // Stored as given with no check, so null, empty or relative paths pass through
                // unchanged.
                mScanFileFolder = value;
            }
        }
        #endregion Public properties
    }
}
