using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.ServiceInfo
{
    public interface IBrasatecServiceInfo : IBrasatecInterface
    {
        IAsyncResult BeginGetInfo<TServiceInfo>(AsyncCallback callback) where TServiceInfo : class, IServiceInfo;

        IAsyncResult BeginGetInfo<TServiceInfo>(AsyncCallback callback, object state) where TServiceInfo : class, IServiceInfo;

        IAsyncResult BeginGetInfo<TServiceInfo>(ServiceInfoType<TServiceInfo> serviceInfoType, AsyncCallback callback) where TServiceInfo : class, IServiceInfo;

        IAsyncResult BeginGetInfo<TServiceInfo>(ServiceInfoType<TServiceInfo> serviceInfoType, AsyncCallback callback, object state) where TServiceInfo : class, IServiceInfo;

        TServiceInfo EndGetInfo<TServiceInfo>(IAsyncResult asyncResult) where TServiceInfo : class, IServiceInfo;

        IServiceInfo GetInfo(ServiceInfoType type);

        TServiceInfo GetInfo<TServiceInfo>() where TServiceInfo : class, IServiceInfo;

        TServiceInfo GetInfo<TServiceInfo>(ServiceInfoType<TServiceInfo> serviceInfoType) where TServiceInfo : class, IServiceInfo;

        bool HasInfo(ServiceInfoType serviceInfoType);
    }
}
