using System;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search
{
    /// <summary>
    /// Generic implementation for ISearchParameterTargetMode
    /// </summary>
    public class SearchParameterTargetMode : ISearchParameterTargetMode
    {
        private TargetMode targetMode;

        /// <summary>
        /// Constructor with the default extended target mode.
        /// </summary>
        /// <param name="defaultTargetMode">The extended target mode that is used by default during a search or scan.</param>
        public SearchParameterTargetMode(TargetMode defaultTargetMode)
        {
            // The default is stored without validation and can be replaced through TargetMode.
            targetMode = defaultTargetMode;
        }

        /// <summary>
        /// The type of this parameter
        /// </summary>
        public SearchParameterType Type
        {
            get
            {
                return SearchParameterType.TargetMode;
            }
        }

        /// <summary>
        /// The target mode to be used during search or scan.
        /// </summary>
        public virtual TargetMode TargetMode
        {
            get
            {
                return targetMode;
            }

            // Any target mode value is accepted, including values not defined in the enum.
            set
            {
                targetMode = value;
            }
        }
    }
}
