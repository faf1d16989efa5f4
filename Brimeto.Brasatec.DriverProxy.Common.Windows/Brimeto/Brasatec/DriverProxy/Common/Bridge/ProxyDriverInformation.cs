/*
 * Copies the five descriptive values from a native driver information proxy once, at construction,
 * so later property reads do not call the proxy.
 */
using System;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
	/// <summary>
	/// Implements IDriverInformation for native drivers.
	/// </summary>
	public class ProxyDriverInformation : IDriverInformation
	{
		/// <summary>
		/// Constructor
		/// </summary>
		public ProxyDriverInformation( IDriverInformationProxy driverInformation )
		{
			// Guid.Parse throws if the unique id string is null or not in a GUID format, so a bad
			// id makes construction fail before the other values are read.
			UniqueId = Guid.Parse(driverInformation.getUniqueId());
			DisplayName = driverInformation.getDisplayName();
			Version = driverInformation.getVersion();
			Copyright = driverInformation.getCopyright();
			LicenseName = driverInformation.getLicenseName();
		}

		/// <inheritdoc />
		public Guid UniqueId { get; private set; }

		/// <inheritdoc />
		public string DisplayName { get; private set; }

		/// <inheritdoc />
		public string Version { get; private set; }

		/// <inheritdoc />
		public string Copyright { get; private set; }

		/// <inheritdoc />
		public string LicenseName { get; private set; }
	}
}
