using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>Defines a full scan parameters object.</summary>
    public interface IScanParameter
    {
        /// <summary>Gets or sets the resolution by which to scan.</summary>
        IScanResolution Resolution { get; set; }

        /// <summary>Gets or sets the frame defining the scanning range (range, zone).</summary>
        IFrame Frame { get; set; }

        /// <summary>Gets or sets the format of the data to be acquired.</summary>
        PointFormatType PointFormatType { get; set; }

        /// <summary>Gets or sets the configuration for data management.</summary>
        IScanManagement Manager { get; set; }

        /// <summary>Returns every possible scan resolution configurations.</summary>
        /// <returns>The list of <see cref="ResolutionType"/> options.</returns>
        IEnumerable<ResolutionType> ListAllScanResolutionTypes();

        /// <summary>Creates a configuration for data management.</summary>
        /// <param name="manageType">The <see cref="ScanManageType"/> to use.</param>
        /// <returns>An <see cref="IScanManagement"/> object which can be configured further.</returns>
        IScanManagement CreateScanManager(ScanManageType manageType);

        /// <summary>Returns all the supported scan management types.</summary>
        /// <returns>The list of <see cref="ScanManageType"/>.</returns>
        IEnumerable<ScanManageType> ListSupportedScanManageTypes();

        /// <summary>Creates a scan resolution configuration.</summary>
        /// <param name="resolutionType">The <see cref="ResolutionType"/> to use.</param>
        /// <returns>An <see cref="IScanResolution"/> object which can be configured further.</returns>
        IScanResolution CreateScanResolution(ResolutionType resolutionType);

        /// <summary>Returns all the supported shape types.</summary>
        /// <returns>The list of <see cref="FrameType"/>.</returns>
        IEnumerable<FrameType> ListAllFrameTypes();

        /// <summary>Creates a scan frame geometric.</summary>
        /// <param name="scanFrameType">The <see cref="FrameType"/> to use.</param>
        /// <returns>An <see cref="IFrame"/> object which can be configured further.</returns>
        IFrame CreateScanFrame(FrameType scanFrameType);

        /// <summary>Returns all the supported Point format type.</summary>
        /// <returns>The list of <see cref="PointFormatType"/>.</returns>
        IEnumerable<PointFormatType> ListAllPointFormatTypes();

        /// <summary>Begins an asynchronous request for an estimate for how long the scan would take under the current <see cref="IScanParameter"/> settings.</summary>
        /// <param name="callback">An AsyncCallback delegate that is executed when Scan completes.</param>
        /// <param name="state">IDevice specific user provided state. Used when callback is called.</param>
        /// <returns>An IAsyncResult that represents the asynchronous call. Null If Async call is not supported.</returns> 
        IAsyncResult BeginEstimateScan(AsyncCallback callback, object state);

        /// <summary>Ends a pending asynchronous Estimate Scan.</summary>
        /// <param name="asyncResult">An IAsyncResult that represents the asynchronous call</param>
        /// <returns>The estimated Scan completion time.</returns>
        IScanEstimate EndEstimateScan(IAsyncResult asyncResult);
        
        /// <summary>Estimates how long the scan would take under the current <see cref="IScanParameter"/> settings.</summary>
        /// <returns>The <see cref="IScanEstimate"/> object representing the time estimate.</returns>
        IScanEstimate EstimateScan();

        /// <summary>Writes the scan parameters to the instrument's local settings file.</summary>
        /// <returns>Whether the write completed successfully.</returns>
        bool SaveParameter();
    }
}
