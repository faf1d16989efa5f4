using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss
{
    public interface IBrasatecRadioConfigurationGnss : IBrasatecInterface
    {
        IEnumerable<RadioProtocolType> ListSupportedRadioModes();
        IRadioConfigurationGnss CreateRadioConfiguration(RadioProtocolType mode);
        IRadioConfigurationGnss GetRadioConfiguration();
        void SetRadioConfiguration(IRadioConfigurationGnss radioConfiguration);
        bool IsSupported(RadioProtocolType mode);
        IAsyncResult BeginGetRadioConfiguration(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginGetRadioConfiguration(AsyncCallback asyncCallback);
        IRadioConfigurationGnss EndGetRadioConfiguration(IAsyncResult asyncResult);
        IAsyncResult BeginSetRadioConfiguration(IRadioConfigurationGnss radioConfiguration, AsyncCallback asyncCallback, object state);
        IAsyncResult BeginSetRadioConfiguration(IRadioConfigurationGnss radioConfiguration, AsyncCallback asyncCallback);
        void EndSetRadioConfiguration(IAsyncResult asyncResult);
    }
}
