/*
 * Exposes a proxy's list of measured points as Spherical3DPoint values. The PointList getter reads
 * the proxy on every access and builds a new list, and this class overrides no setter.
 * UpdateFromProxy stores that fresh copy in the base class.
 */
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Utilities.Point;
using Brasatec = Brimeto.Brasatec;

namespace TotalStationCalibration
{
    internal class MeasurementPointListBridge : Brasatec.DriverCommon.Interfaces.TotalStation.Observations.MeasurementParameterPointList, IProxyObjectHolder<IMeasurementParameterProxy>
    {
        public MeasurementPointListBridge(IMeasurementParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
        }

        /// <summary>
        /// Because this setter is public, the proxy can be replaced after construction, and later
        /// reads of PointList use the new one.
        /// </summary>
        public IMeasurementParameterProxy ProxyObject { get; set; }

        public override ICollection<Spherical3DPoint>PointList
        {
            get
            {
                var pointList = new List<Spherical3DPoint>();

                foreach (var point in IMeasurementParameterProxy.getMeasurementParameterPointList(ProxyObject).getPointList())
                {
                    // Each proxy point is converted in the order horizontal angle, vertical angle,
                    // slope distance.
                    pointList.Add(new Spherical3DPoint(point.getHorizontalAngle(), point.getVerticalAngle(), point.getSlopeDistance()));
                }

                return pointList;
            }
        }

        public void UpdateFromProxy()
        {
            // PointList resolves to the override above, so the base class receives a list newly
            // built from the proxy rather than its own current value.
            base.PointList = PointList;
        }   
    }
}
