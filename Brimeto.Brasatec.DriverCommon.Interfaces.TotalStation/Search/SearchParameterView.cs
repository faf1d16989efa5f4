using System;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search
{
    /// <summary>
    /// Generic implementation of ISearchParameterView
    /// </summary>
    public class SearchParameterView : ISearchParameterView
    {
        private SearchView view;

        /// <summary>
        /// Constructor with the default search view.
        /// </summary>
        /// <param name="defaultView">The search view that is used by default during a search or scan.</param>
        public SearchParameterView(SearchView defaultView)
        {
            // The default view is stored without validation and can be replaced through View.
            this.view = defaultView;
        }

        /// <summary>
        /// The type of this parameter.
        /// </summary>
        public SearchParameterType Type
        {
            get
            {
                return SearchParameterType.View;
            }
        }

        /// <summary>
        /// The view of a search or scan.
        /// </summary>
        public virtual SearchView View
        {
            get
            {
                return this.view;
            }

            // Any view value is accepted, including values not defined in the enum.
            set
            {
                this.view = value;
            }
        }
    }
}
