using System;

namespace App.Metadata {
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    class ProductVersionAttribute : Attribute {

        #region Constructors

        public ProductVersionAttribute(string version)	{
            // Only null is rejected, so Version is never null; an empty string is still accepted.
            if (null == version) {
                throw new ArgumentNullException("version");
            }
            this.Version = version;
        }

        #endregion

        #region Properties

        public string Version {
            get {
                return this.version;
            }
            // The private setter fixes the value once the constructor runs.
            private set {
                this.version = value;
            }
        }

        #endregion
        
        #region Private Fields

        private string version;

        #endregion
    }

    static class AssemblyInfo {

        internal const string CompanyName = "Brimeto Inc.";
        internal const string ProductName = "Brimeto Precision SDK";
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
        internal const string ProductVersion = "2022.0.387.25086";
        internal const string FileVersion = "2022.0.387.25086";

    }
}
