using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.SensorProperties
{
    public interface IBrasatecSensorProperties : IBrasatecInterface
    {
        IAsyncResult BeginGetProperty<TSensorProperty>(AsyncCallback callback) where TSensorProperty : class, ISensorProperty;

        IAsyncResult BeginGetProperty<TSensorProperty>(AsyncCallback callback, object state) where TSensorProperty : class, ISensorProperty;

        TSensorProperty EndGetProperty<TSensorProperty>(IAsyncResult asyncResult) where TSensorProperty : class, ISensorProperty;

        ISensorProperty GetProperty(SensorPropertyType sensorPropertyType);

        TSensorProperty GetProperty<TSensorProperty>() where TSensorProperty : class, ISensorProperty;

        TSensorProperty GetProperty<TSensorProperty>(SensorPropertyType<TSensorProperty> sensorPropertyType) where TSensorProperty : class, ISensorProperty;

        bool HasProperty(SensorPropertyType sensorPropertyType);
    }
}
