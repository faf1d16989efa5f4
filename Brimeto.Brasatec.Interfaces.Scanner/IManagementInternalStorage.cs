namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>Defines scan management methods for the internal storage (Recorded Project Database).</summary>
    public interface IManagementInternalStorage : IScanManagement
    {
        /// <summary>
        /// Gets or sets the folder where a scan/job configured for internal storage is to be written.
        /// The scan data is to be stored in the Recorded Project Database as specified by this property.
        /// </summary>
        /// <exception cref="ArgumentNullException">
        /// <paramref name="value"/> is <c>null</c>.
        /// -OR-
        /// <paramref name="value"/> is an empty string.
        /// </exception>
        /// <exception cref="ArgumentException">
        /// <paramref name="value"/> is an invalid path. It must consist only of valid Unicode characters, and all of the
        /// following criteria must apply:
        /// <ul>
        /// <li>The total path length must not exceed the limit defined by Microsoft.</li>
        /// <li>The path cannot contain illegal characters.
        /// <see href="https://stackoverflow.com/questions/62771/how-do-i-check-if-a-given-string-is-a-valid-path-in-net/62796">See here.</see>
        /// </li>
        /// </ul> 
        /// </exception>
        /// <exception cref="IOException">
        /// <paramref name="value"/> is not a valid directory.
        /// </exception>
        string InstrumentFileFolder { get; set; }

        /// <summary>
        /// Gets the name of the internally-stored scan that is currently being collected.
        /// </summary>
        string NextScanName { get; }
    }
}
