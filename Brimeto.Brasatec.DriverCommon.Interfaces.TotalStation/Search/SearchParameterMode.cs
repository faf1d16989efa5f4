using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search
{
    /// <summary>
    /// Class to setup the search mode
    /// See <see cref="ISearchParameterMode"/>
    /// </summary>
    public class SearchParameterMode : ISearchParameterMode
    {
        private SearchMode mode;
        private IEnumerable<SearchMode> supportedModes;

        /// <summary>
        /// Constructor to set supported search mode and default mode.
        /// </summary>
        public SearchParameterMode(IEnumerable<SearchMode> supportedModes, SearchMode defaultSearchMode)
        {
            // The default mode is not checked against the supported list, so Mode may start as an
            // unsupported value.
            this.mode = defaultSearchMode;
            // The sequence is kept by reference and not copied, so later changes to a backing
            // collection show through ListSupportedSearchModes and IsSupported.
            this.supportedModes = supportedModes;
        }

        /// <summary>
        /// Type of the parameter
        /// See <see cref="ISearchParameter"/>
        /// </summary>
        public SearchParameterType Type
        {
            get
            {
                return SearchParameterType.Mode;
            }
        }

        /// <summary>
        /// The current search mode that will be used for the search and scan.
        /// </summary>
        public virtual SearchMode Mode
        {
            get
            {
                return this.mode;
            }

            // Any mode is accepted here; callers must use IsSupported themselves before assigning.
            set
            {
                this.mode = value;
            }
        }

        /// <summary>
        /// Returns the list of supported modes
        /// </summary>
        public IEnumerable<SearchMode> ListSupportedSearchModes()
        {
            return this.supportedModes;
        }

        /// <summary>
        /// Returns if a search mode is supported.
        /// </summary>
        public bool IsSupported(SearchMode mode)
        {
            // A null supported list makes this throw; an empty one makes every mode unsupported.
            return this.supportedModes.Contains(mode);
        }
    }
}
