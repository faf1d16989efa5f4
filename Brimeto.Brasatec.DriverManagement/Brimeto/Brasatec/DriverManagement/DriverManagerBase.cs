using System;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.ExceptionServices;

namespace Brimeto.Brasatec.DriverManagement
{
    /// <summary>
    /// Finds the drivers of an assembly by their SensorDriver attribute and creates them through
    /// their constructor (IApplicationLicense). A driver whose licence name LicenseDirector lists as
    /// needing a check gets the licence from licenseHook; any other gets none.
    /// </summary>
    public abstract class DriverManagerBase : IDriverManager
    {
        private readonly Dictionary<Guid, Type> _driverTypes = new Dictionary<Guid, Type>();

        protected readonly IIsvDetails _isvDetails;

        /// <summary>Creates the licence for the application; its failure is a LicenseException.</summary>
        protected Func<IIsvDetails, IApplicationLicense> licenseHook;

        /// <summary>Gives the path of the application's configuration file.</summary>
        protected Func<string> getApplicationPath;

        protected DriverManagerBase(IIsvDetails isvDetails)
        {
            _isvDetails = isvDetails;
        }

        /// <summary>The driver log folder; one value with DriverManager.DriverLogFilePath.</summary>
        public static string DriverLogFilePath
        {
            get { return DriverManager.DriverLogFilePath; }
            set { DriverManager.DriverLogFilePath = value; }
        }

        public IEnumerable<IDriverInformation> RegisterDriverAssembly(Assembly driverAssembly)
        {
            var informations = new List<IDriverInformation>();
            foreach (var type in driverAssembly.GetTypes())
            {
                var attribute = (SensorDriverAttribute)Attribute.GetCustomAttribute(type, typeof(SensorDriverAttribute), false);
                if (attribute == null)
                {
                    continue;
                }

                var information = (IDriverInformation)Activator.CreateInstance(attribute.DriverInformationType, true);
                lock (_driverTypes)
                {
                    _driverTypes[information.UniqueId] = type;
                }

                informations.Add(information);
            }

            return informations;
        }

        public IDriver CreateDriver(IDriverInformation driverInformation)
        {
            Type driverType;
            lock (_driverTypes)
            {
                if (!_driverTypes.TryGetValue(driverInformation.UniqueId, out driverType))
                {
                    throw new InvalidDriverException("The driver " + driverInformation.DisplayName + " is not registered.");
                }
            }

            var constructor = driverType.GetConstructor(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new[] { typeof(IApplicationLicense) }, null);
            if (constructor == null)
            {
                throw new InvalidDriverException("The driver " + driverInformation.DisplayName + " has no constructor (IApplicationLicense).");
            }

            IApplicationLicense license = null;
            if (LicenseDirector.NeedsLicenseCheck(_isvDetails.ApplicationId, driverInformation.LicenseName))
            {
                license = licenseHook(_isvDetails);
            }

            try
            {
                return (IDriver)constructor.Invoke(new object[] { license });
            }
            catch (TargetInvocationException ex)
            {
                // The driver's own exception is passed on, not the reflection wrapper.
                ExceptionDispatchInfo.Capture(ex.InnerException).Throw();
                throw;
            }
        }

        public abstract string GetHostSerial();
    }
}
