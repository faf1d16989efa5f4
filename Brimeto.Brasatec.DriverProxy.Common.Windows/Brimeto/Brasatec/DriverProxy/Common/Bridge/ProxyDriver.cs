using System;
using System.Collections.Generic;
using System.Linq;
using App.BrasatecDriver;
using Brimeto.Brasatec.DriverCommon.Core.Windows;
using Brimeto.Brasatec.DriverManagement;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
	public abstract class ProxyDriver : DriverBase
	{
		/// <summary>
		/// The driver proxy.
		/// </summary>
		protected IDriverProxy _driverProxy;

		/// <summary>
		/// Constructor
		/// </summary>
		protected ProxyDriver( IApplicationLicense license )
			: base(license)
		{
		}

		/// <summary>
		/// Returns one cached proxy per license instance, matched by reference, or null for a null
		/// license.
		/// </summary>
		internal static IApplicationLicenseProxy GetLicenseProxy( IApplicationLicense license )
		{
			if (license == null)
			{
				return null;
			}

			Dictionary<WeakReference<IApplicationLicense>, WeakReference<IApplicationLicenseProxy>> dictionary = ProxyDriver.dictionary;

			lock (dictionary)
			{
				// Iterates over a snapshot so dead entries can be removed from the dictionary
				// during the loop.
				var array = dictionary.ToArray();
				for (int i = 0; i < array.Length; i++)
				{
					var weakReferenceProxyPair = array[i];

					IApplicationLicense weakReferenceTarget;
					if (weakReferenceProxyPair.Key.TryGetTarget(out weakReferenceTarget))
					{
						if (ReferenceEquals(weakReferenceTarget, license))
						{
							IApplicationLicenseProxy weakReferenceProxy;
							if (weakReferenceProxyPair.Value.TryGetTarget(out weakReferenceProxy))
							{
								return weakReferenceProxy;
							}

							// The license is alive but its proxy was collected; drop the entry and
							// fall through to create a new proxy.
							dictionary.Remove(weakReferenceProxyPair.Key);
						}
					}
					else
					{
						// The license itself was collected, so the entry is pruned.
						dictionary.Remove(weakReferenceProxyPair.Key);
					}
				}

				// Need to wrap the license before.
				IApplicationLicenseProxy licenseProxy;
				// V2 licenses get the V2 adapter so the extended members stay reachable.
				if (license is IApplicationLicenseV2)
				{
					licenseProxy = new ApplicationLicenseV2Adapter(license as IApplicationLicenseV2);
					dictionary.Add(new WeakReference<IApplicationLicense>(license), new WeakReference<IApplicationLicenseProxy>(licenseProxy));
					return licenseProxy;
				}
				else
				{
					licenseProxy = new ApplicationLicenseAdapter(license);
					dictionary.Add(new WeakReference<IApplicationLicense>(license), new WeakReference<IApplicationLicenseProxy>(licenseProxy));
					return licenseProxy;
				}
			}
		}

		/// <summary>
		/// Return the driver manager proxy instance.
		/// </summary>
		internal static IDriverManagerProxy DriverManager
		{
			get
			{
				// Created lazily on first access and then reused.
				if (driverManager == null)
				{
					driverManager = BrimetoBrasatecDriverManagement.getDriverManagerInstance();
				}

				// Runs on every access so the native log path follows changes made through the
				// managed setting.
				UpdateNativeDriverLogFilePath();

				return driverManager;
			}
		}

		/// <summary>
		/// Write driver logs by managed API. 
		/// And we don't want to update the native driver log file path multiple times if user enabled the driver logs.
		/// </summary>
		public static void UpdateNativeDriverLogFilePath()
		{
			// An empty or null managed path clears the native path, which disables native logging.
			if (!string.IsNullOrEmpty(Brimeto.Brasatec.DriverManagement.DriverManager.DriverLogFilePath))
			{
				// Only proceed if the C++ api driver log file path is different from the C# api one.
				if (driverManager.getDriverLogFilePath() != Brimeto.Brasatec.DriverManagement.DriverManager.DriverLogFilePath)
				{
					driverManager.setDriverLogFilePath(Brimeto.Brasatec.DriverManagement.DriverManager.DriverLogFilePath);
				}
			}
			else
			{
				// Otherwise, disable the logs.
				driverManager.setDriverLogFilePath(string.Empty);
			}
		}

		/// <summary>
		/// Both sides are weak so the cache keeps neither licenses nor proxies alive.
		/// </summary>
		private static Dictionary<WeakReference<IApplicationLicense>, WeakReference<IApplicationLicenseProxy>> dictionary = new Dictionary<WeakReference<IApplicationLicense>, WeakReference<IApplicationLicenseProxy>>();

		private static IDriverManagerProxy driverManager;

		/// <inheritdoc/>
		protected override IDriverInformation CreateDriverInformation()
		{
			return new ProxyDriverInformation(_driverProxy.getDriverInformation());
		}


		/// <summary>
		/// Returns the BrimetoId. If the extended license interface isn't implemented, returns null.
		/// </summary>
		/// <returns>
		/// The corresponding BrimetoId.
		/// </returns>
		protected string GetBrimetoId()
		{
			var license2 = License as IApplicationLicenseV2;
			// Null when the license does not implement IApplicationLicenseV2.
			return license2?.BrimetoId;
		}
	}
}
