using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.StartupConfiguration
{
    public interface IBrasatecStartupConfiguration : IBrasatecInterface
    {
        IAsyncResult BeginGetStartupMode(AsyncCallback asyncCallback);

        IAsyncResult BeginGetStartupMode(AsyncCallback asyncCallback, object state);

        IAsyncResult BeginSetStartupMode(StartupMode startupMode, AsyncCallback asyncCallback);

        IAsyncResult BeginSetStartupMode(StartupMode startupMode, AsyncCallback asyncCallback, object state);

        StartupMode EndGetStartupMode(IAsyncResult asyncResult);

        void EndSetStartupMode(IAsyncResult asyncResult);

        StartupMode GetStartupMode();

        bool IsSupported(StartupMode mode);

        IEnumerable<StartupMode> ListSupportedStartupModes();

        void SetStartupMode(StartupMode startupMode);
    }
}
