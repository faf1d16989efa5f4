using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    /// <summary>
    /// Provides data for the <see cref="IBrasatecSearch.SearchStateChanged"/> event.
    /// </summary>
    public class SearchStateChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="SearchStateChangedEventArgs"/> class with a specified state of the search.
        /// </summary>
        /// <param name="state">state of the total stations search</param>
        public SearchStateChangedEventArgs(SearchState state)
        {
            // Stored as given; any SearchState value is accepted.
            SearchState = state;
        }

        /// <summary>
        /// Gets or sets the state of the total station's search mode.
        /// </summary>
        /// <value>The state of the search mode of the total station.</value>
        public SearchState SearchState { get; private set; }
    }
}
