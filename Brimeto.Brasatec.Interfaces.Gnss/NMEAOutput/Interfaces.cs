using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput
{
    public interface IBrasatecNmeaOutputBeta : IBrasatecInterface
    {
        event EventHandler<NmeaOutputEventArgs> NmeaOutputEvent;
        bool IsSupported(NmeaDevicePort nmeaOutputType);
        IEnumerable<NmeaDevicePort> ListSupportedNmeaDevicePort();
        IAsyncResult BeginConfigureNmeaOutput(INmeaOutputSettings nmeaOutputSettings, AsyncCallback asyncCallback, object state);
        IAsyncResult BeginConfigureNmeaOutput(INmeaOutputSettings nmeaOutputSettings, AsyncCallback asyncCallback);
        void ConfigureNmeaOutput(INmeaOutputSettings outputSettings);
        TNmeaOutputSetting CreateNmeaOutputSettings<TNmeaOutputSetting>(NmeaDevicePort<TNmeaOutputSetting> nmeaOutputType) where TNmeaOutputSetting : INmeaOutputSettings;
        void EndConfigureNmeaOutput(IAsyncResult asyncResult);
        INmeaOutputSettings CreateNmeaOutputSettings(NmeaDevicePort nmeaDevicePort);
    }
}
