using System.IO;
using Brimeto.Brasatec.Interfaces.Files;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>
    /// Represents a scan file abstraction.
    /// </summary>
    public interface IScanFileInfo : IFileInfo
    {
        /// <summary>
        /// Gets the identifier for the associated Scan.
        /// </summary>
        /// <remarks>
        /// This is the unique identifier other file types get in order to store associated data like Comments/ coordinates/ 
        /// photos/ Traverses.
        /// The ScanFileUuid is of Guid type, which can be created in a number of ways. One of them is to use the GUID
        /// class
        /// </remarks>
        System.Guid ScanUuid { get; }

        /// <summary>
        /// Used to read configuration parameters used to collect a scan.
        /// </summary>
        IScanParameter ScanParameter { get; }

        /// <summary>
        /// Used to read a preview image generated from acquiring a scan.
        /// </summary>
        Stream PreviewImage();

        /// <summary>
        /// Used to return the thumbnail of a Scan.
        /// </summary>
        /// <remarks>
        /// Only valid if <see cref="ScanFileType.StorageWithThumbnail"/>.
        /// </remarks>
        /// <returns>The thumbnail as a stream.</returns>
        /// <exception cref="IOException">GetThumbnail cannot be called if the scan file was created using 
        /// ScanFileType StorageWithThumbnail. </exception>
        Stream Thumbnail();

        /// <summary>
        /// True if the instrument was leveled when data was collected.
        /// </summary>
        bool InstrumentLeveled { get; }

        /// <summary>
        /// The total number of points collected.
        /// </summary>
        int NumberOfPoints { get; }
    }
}
