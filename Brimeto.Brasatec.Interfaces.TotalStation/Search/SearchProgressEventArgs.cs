using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    /// <summary>
    /// Provides data for the <see cref="IBrasatecSearch.SearchProgressChanged"/> event.
    /// </summary>
    public class SearchProgressEventArgs : EventArgs
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="SearchProgressEventArgs"/> class with the percentage done.
        /// </summary>
        /// <param name="percentage">The percentage of the search, which already was done.</param>
        /// <exception cref="System.ArgumentOutOfRangeException">Is raised when percentage is less than 0 or more than 100.</exception>
        public SearchProgressEventArgs(Int32 percentage)
        {
            // Both bounds are inclusive: 0 and 100 are accepted, while -1 and 101 throw.
            if (percentage >= 0 && percentage <= 100)
            {
                Percentage = percentage;
            }
            else
            {
                // Throwing here means a progress event can never carry a value outside 0 to 100.
                throw new ArgumentOutOfRangeException("percentage", "Should be between 0 and 100.");
            }
        }

        /// <summary>
        /// Gets or sets the percentage of the search which was done.
        /// </summary>
        /// <value>The percentage of the search which was done.</value>
        public Int32 Percentage { get; private set; }
    }
}
