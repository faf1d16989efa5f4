using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.Vision;

namespace TotalStationCalibration
{
    /// <summary>
    /// The interface table of a total station sensor: the common interfaces and those of the
    /// total station, its camera and its scanner. One instance serves the whole sensor chain.
    /// </summary>
    internal class ProxyTypeMap : InterfaceTypeMap
    {
        private static readonly ProxyTypeMap instance = new ProxyTypeMap();

        public static ProxyTypeMap Instance
        {
            get { return instance; }
        }

        protected override void Fill()
        {
            base.Fill();
            Add(InterfaceTypeTotalStation.Measurement, BrasatecInterfaceTypeProxy.IT_BrasatecMeasurement);
            Add(InterfaceTypeTotalStation.MeasurePoints, BrasatecInterfaceTypeProxy.IT_BrasatecMeasurePoints);
            Add(InterfaceTypeTotalStation.SearchAndMeasure, BrasatecInterfaceTypeProxy.IT_BrasatecSearchAndMeasure);
            Add(InterfaceTypeTotalStation.Tracking, BrasatecInterfaceTypeProxy.IT_BrasatecTracking);
            Add(InterfaceTypeTotalStation.Search, BrasatecInterfaceTypeProxy.IT_BrasatecSearch);
            Add(InterfaceTypeTotalStation.MultiTargetSearch, BrasatecInterfaceTypeProxy.IT_BrasatecMultiTargetSearch);
            Add(InterfaceTypeTotalStation.Target, BrasatecInterfaceTypeProxy.IT_BrasatecTargets);
            Add(InterfaceTypeTotalStation.TrackLight, BrasatecInterfaceTypeProxy.IT_BrasatecTrackLight);
            Add(InterfaceTypeTotalStation.Reticle, BrasatecInterfaceTypeProxy.IT_BrasatecReticle);
            Add(InterfaceTypeTotalStation.HorizontalAngleAdjustment, BrasatecInterfaceTypeProxy.IT_BrasatecHorizontalAngleAdjustment);
            Add(InterfaceTypeTotalStation.LaserPlummet, BrasatecInterfaceTypeProxy.IT_BrasatecLaserPlummet);
            Add(InterfaceTypeTotalStation.TargetAiming, BrasatecInterfaceTypeProxy.IT_BrasatecTargetAiming);
            Add(InterfaceTypeTotalStation.Face, BrasatecInterfaceTypeProxy.IT_BrasatecFace);
            Add(InterfaceTypeTotalStation.IdleAngles, BrasatecInterfaceTypeProxy.IT_BrasatecIdleAngles);
            Add(InterfaceTypeTotalStation.ServoFocus, BrasatecInterfaceTypeProxy.IT_BrasatecServoFocus);
            Add(InterfaceTypeTotalStation.ServoFocusAdvanced, BrasatecInterfaceTypeProxy.IT_BrasatecServoFocusAdvanced);
            Add(InterfaceTypeTotalStation.RadioConfigurationTS, BrasatecInterfaceTypeProxy.IT_BrasatecRadioConfigurationTS);
            Add(InterfaceTypeTotalStation.TargetIdScanning, BrasatecInterfaceTypeProxy.IT_BrasatecTargetIdScanning);
            Add(InterfaceTypeTotalStation.IdleData, BrasatecInterfaceTypeProxy.IT_BrasatecIdleData);
            Add(InterfaceTypeVision.Vision, BrasatecInterfaceTypeProxy.IT_BrasatecVision);
            Add(InterfaceTypeScanner.Scanner, BrasatecInterfaceTypeProxy.IT_BrasatecScan);
        }
    }
}
