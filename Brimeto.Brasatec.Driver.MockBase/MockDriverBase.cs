/*
 * Abstract base for mock drivers that only passes the license to DriverBase.
 */
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.Driver.MockBase
{
	public abstract class MockDriverBase : DriverBase
	{
		protected MockDriverBase(IApplicationLicense license) : base(license)
		{
		}
	}
}
