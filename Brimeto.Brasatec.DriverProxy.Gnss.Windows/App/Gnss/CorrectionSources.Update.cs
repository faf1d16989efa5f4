using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	/// <summary>
	/// The rest of the correction source and log parameter bridges: each reads the native
	/// settings back into its managed values, without writing them to the driver again.
	/// </summary>
	internal partial class NtripCorrectionSettings
	{
		public void UpdateFromProxy()
		{
			base.DataFormat = CorrectionFormatTable.Map.MapValueToKey(ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(ProxyObject).getDataFormat());
			base.MountPoint = ProxyNtripSettings.getMountPoint();
			base.Password = ProxyNtripSettings.getPassword();
			base.ServerAddress = ProxyNtripSettings.getServerAddress();
			base.ServerPort = ProxyNtripSettings.getServerPort();
			base.User = ProxyNtripSettings.getUser();
		}
	}

	internal partial class GsmCorrectionSource
	{
		public void UpdateFromProxy()
		{
			base.DialCommand = ProxyGSMExternalSettings.getDialCommand();
			base.DialInNumber = ProxyGSMExternalSettings.getDialInNumber();
			base.DialInitCommand = ProxyGSMExternalSettings.getDialInitCommand();
			base.DataFormat = CorrectionFormatTable.Map.MapValueToKey(ProxyGSMExternalSettings.getDataFormat());
			base.HangUpCommand = ProxyGSMExternalSettings.getHangUpCommand();
		}
	}

	internal partial class DirectIpCorrectionSource
	{
		public void UpdateFromProxy()
		{
			base.DataFormat = CorrectionFormatTable.Map.MapValueToKey(ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(ProxyObject).getDataFormat());
			base.ServerAddress = ProxyDirectIPSettings.getServerAddress();
			base.ServerPort = ProxyDirectIPSettings.getServerPort();
		}
	}

	partial class LogFastStaticTimeParameterProxy
	{
		public void UpdateFromProxy()
		{
			base.Time4SV = this.FastStaticTimeParameterProxy.getTime4SV();
			base.Time5SV = this.FastStaticTimeParameterProxy.getTime5SV();
			base.Time6SV = this.FastStaticTimeParameterProxy.getTime6SV();
		}
	}
}
