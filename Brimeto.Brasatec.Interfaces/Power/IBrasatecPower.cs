using Brimeto.Brasatec.Interfaces;
using System;
using System.Collections.Generic;
using System.Threading;

namespace Brimeto.Brasatec.Interfaces.Power
{
    public interface IBrasatecPower : IBrasatecInterface
    {
        IPowerSource CurrentPowerSource { get; }


        IAsyncResult BeginGetPowerSources<TPowerSource>(AsyncCallback callback) where TPowerSource : class, IPowerSource;

        IAsyncResult BeginGetPowerSources<TPowerSource>(AsyncCallback callback, object state) where TPowerSource:class, IPowerSource;

        IEnumerable<TPowerSource> EndGetPowerSources<TPowerSource>(IAsyncResult asyncResult) where TPowerSource:class, IPowerSource;

        IEnumerable<TPowerSource> GetPowerSources<TPowerSource>() where TPowerSource:class, IPowerSource;

        event EventHandler<PowerSourceEventArgs> CurrentPowerSourceChanged;
    }
}
