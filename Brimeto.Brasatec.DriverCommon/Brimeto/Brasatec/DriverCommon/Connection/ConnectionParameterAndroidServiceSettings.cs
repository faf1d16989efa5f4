/*
 * Carries what is needed to reach a device through an Android service: an untyped context object
 * and a package name. Both are plain read-write values with no checks, and the type tag is always
 * AndroidService.
 */
using System;
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterAndroidServiceSettings : IConnectionParameterAndroidServiceSettings
    {
        private object _Context;
        private string _PackageName;

        public ConnectionParameterType Type
        {
            get { return ConnectionParameterType.AndroidService; }
        }

        /// <summary>
        /// Declared as object, so any value is accepted. Nothing here checks what kind of context
        /// it holds.
        /// </summary>
        public object Context
        {
            get { return _Context; }
            set { _Context = value; }
        }

        /// <summary>
        /// Name of the package.
        /// Reference : https://developer.android.com/reference/android/content/pm/PackageInfo.html#packageName
        /// </summary>
        public string PackageName
        {
            get { return _PackageName; }
            set { _PackageName = value; }
        }
    }
}
