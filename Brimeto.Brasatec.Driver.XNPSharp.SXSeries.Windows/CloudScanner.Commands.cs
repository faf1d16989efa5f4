using Brimeto.Brasatec.Interfaces.Scanner;

namespace DeviceMessages
{
    internal partial class CloudScanner
    {
        public override void StartScan(IScanParameter scanParameter)
        {
            StartScanning(scanParameter);
        }

        public override void ResumeScan()
        {
            ResumeScanning();
        }

        /// <summary>
        /// Pauses a running scan on the instrument; in any other state nothing is done.
        /// </summary>
        public override void SuspendScan()
        {
            this.sensor.CheckConnected();
            if (this.ScanningState != ScanState.Scanning)
            {
                return;
            }
            try
            {
                this.sensor.CommandBegin("Suspend scan");
                this.sensor.Instrument.RequestScannerReset();
            }
            finally
            {
                this.sensor.CommandEnd();
            }
            this.ScanningState = ScanState.Paused;
        }

        /// <summary>
        /// Opens the point file of a new scan (any file still open is closed first).
        /// </summary>
        private void c(string scanFilePath)
        {
            if (this.cloudWriter != null)
            {
                this.CloseScanFile();
            }
            this.cloudWriter = new RWCXWrapper.RWCXCloudWriter(scanFilePath);
            this.cloudFileFullPath = scanFilePath;
            this.cloudFileName = System.IO.Path.GetFileName(scanFilePath);
        }

        /// <summary>
        /// Cancels the scan on the instrument and closes the point file.
        /// </summary>
        public override void StopScan()
        {
            this.sensor.CheckConnected();
            try
            {
                this.sensor.CommandBegin("Stop scan");
                this.sensor.Instrument.CancelScan();
            }
            finally
            {
                this.sensor.CommandEnd();
            }
            this.ScanningState = ScanState.Idle;
            this.CloseScanFile();
        }
    }
}
