using System;
using Brimeto.Brasatec.Interfaces.Files;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>Provides data for scan file events.</summary>
    public class ScanFileEventArgs : EventArgs
    {
        /// <summary>Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.ScanFileEventArgs class.</summary>
        public ScanFileEventArgs()
        {
        }

        /// <summary>Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.ScanFileEventArgs class with the specified file.</summary>
        /// <param name="scanFileInfo">
        /// The <see cref="IFileInfo"/> of the specified scan file that caused this event to be raised.
        /// </param>
        public ScanFileEventArgs(IFileInfo scanFileInfo)
        {
            // The parameterless constructor leaves ScanFileInfo null, and this one stores the
            // argument as given without checking it, so handlers must allow for a null file.
            this.ScanFileInfo = scanFileInfo;
        }

        /// <summary>Gets the scan file that caused this event to be raised.</summary>
        public IFileInfo ScanFileInfo { get; private set; }
    }
}
