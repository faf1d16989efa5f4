/*
 * Reads and writes the instrument's radio channel and network ID, and offers only the electronic
 * distance meter mode. Each instrument call runs between the sensor's CommandBegin and CommandEnd,
 * and CommandEnd sits in a finally block so it runs even when the call fails. Instrument failures
 * are wrapped in a SensorException and passed to the sensor's LogAndThrowException. One private
 * factory builds every configuration, for both the public create method and the read path.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.RadioConfigurationTS;
using Brimeto.Brasatec.Interfaces.TotalStation.RadioConfigurationTS;

namespace DeviceMessages
{
	class TotalStationRadioConfiguration : BrasatecRadioConfigurationTSBase
	{
		private readonly InstrumentSensor sensor;
		public TotalStationRadioConfiguration(InstrumentSensor sensor)
		{
			this.sensor = sensor;
		}
		public override IEnumerable<RadioMode> ListSupportedRadioModes()
		{
			yield return RadioMode.ElectronicDistanceMeter;
			yield break;
		}
		private static IRadioConfigurationTS CreateConfiguration(RadioMode mode)
		{
			// The factory checks the mode itself, because GetRadioConfiguration calls it directly
			// rather than through IsSupported.
			bool flag = mode != RadioMode.ElectronicDistanceMeter;
			if (flag)
			{
				throw new ArgumentException("mode");
			}
			return new RadioConfiguration(mode, 0, 63, 0, 255, 1, 1);
		}
		public override IRadioConfigurationTS CreateRadioConfiguration(RadioMode mode)
		{
			// The mode is checked against the base class before anything is built.
			bool flag = !base.IsSupported(mode);
			if (flag)
			{
				throw new ArgumentException("Given Radio mode is not supported.", "mode");
			}
			return TotalStationRadioConfiguration.CreateConfiguration(mode);
		}
		public override IRadioConfigurationTS GetRadioConfiguration()
		{
			this.sensor.CommandBegin("GetRadioConfiguration");
			IRadioConfigurationTS result;
			try
			{
				int num;
				int networkID;
				// The channel and network ID reported by the instrument replace those of the
				// freshly built configuration.
				this.sensor.Instrument.GetCirronetConfig(out num, out networkID);
				IRadioConfigurationTS radioConfiguration = TotalStationRadioConfiguration.CreateConfiguration(RadioMode.ElectronicDistanceMeter);
				radioConfiguration.Channel = num;
				radioConfiguration.NetworkId = networkID;
				result = radioConfiguration;
			}
			catch (Exception ex)
			{
				this.sensor.LogAndThrowException(Logger.GetMethodName("GetRadioConfiguration"), new SensorException("Failed to get radio configuration.", ex), "", "");
				// This runs only if LogAndThrowException returns instead of throwing.
				result = null;
			}
			finally
			{
				this.sensor.CommandEnd();
			}
			return result;
		}
		public override void SetRadioConfiguration(IRadioConfigurationTS radioConfiguration)
		{
			bool flag = radioConfiguration == null;
			if (flag)
			{
				throw new ArgumentNullException("radioConfiguration");
			}
			// These checks come before CommandBegin, so bad arguments throw without opening a
			// command; non-negative values go to the instrument unchanged.
			bool flag2 = radioConfiguration.Channel < 0;
			if (flag2)
			{
				throw new ArgumentOutOfRangeException("Channel must not be smaller than zero.", "radioConfiguration");
			}
			bool flag3 = radioConfiguration.NetworkId < 0;
			if (flag3)
			{
				throw new ArgumentOutOfRangeException("NetworkId must not be smaller than zero.", "radioConfiguration");
			}
			this.sensor.CommandBegin("SetRadioConfiguration");
			try
			{
				this.sensor.Instrument.SetCirronetConfig(radioConfiguration.Channel, radioConfiguration.NetworkId);
			}
			catch (Exception ex)
			{
				this.sensor.LogAndThrowException(Logger.GetMethodName("SetRadioConfiguration"), new SensorException("Failed to set radio configuration.", ex), "", "");
			}
			finally
			{
				this.sensor.CommandEnd();
			}
		}
	}
}
