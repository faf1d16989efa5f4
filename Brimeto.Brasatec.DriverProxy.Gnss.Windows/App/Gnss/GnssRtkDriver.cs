#region Using Directives

using System;
using System.Collections;
using System.Collections.Generic;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;

#endregion

namespace App.Gnss
{
    /// <summary>
    /// Implements <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.IBrasatecRtk"/> by using the underlying driver proxy.
    /// </summary>
    internal partial class GnssRtkDriver : BrasatecRtkBase
    {
        /// <summary>
        /// Pairs each LinkParameterType with its proxy value. MapKeyToValue is used when a type
        /// goes to rtkSurvey (CreateLinkParameter, DisconnectCorrectionSource,
        /// ListSupportedCorrectionDataSourceTypes), and MapValueToKey when
        /// ListSupportedLinkParameterTypes turns the proxy's answer back into API values. A value
        /// with no pair in Fill has no translation in this table.
        /// </summary>
        private class LinkParameterTypeMap : MappingTable<LinkParameterTypeMap, LinkParameterType, LinkParameterTypeProxy>
        {
            /// <summary>
            /// Fill is the override through which MappingTable gets its entries; each Add records
            /// one key/value pair, and the code in this class looks these pairs up in both
            /// directions.
            /// </summary>
            protected override void Fill()
            {
                this.Add(LinkParameterType.BluetoothModem, LinkParameterTypeProxy.LinkParameterType_BluetoothModem);
                this.Add(LinkParameterType.ExternalCorrectionData, LinkParameterTypeProxy.LinkParameterType_ExternalCorrectionData);
                this.Add(LinkParameterType.InternalRadio, LinkParameterTypeProxy.LinkParameterType_InternalRadio);
                this.Add(LinkParameterType.Satellite, LinkParameterTypeProxy.LinkParameterType_Satellite);
                this.Add(LinkParameterType.InternalBluetooth, LinkParameterTypeProxy.LinkParameterType_InternalBluetooth);
                this.Add(LinkParameterType.ExternalRadio, LinkParameterTypeProxy.LinkParameterType_ExternalRadio);
                // ControllerModem is mapped, so it can be listed and sent to the proxy, but
                // CreateLinkParameter returns null for it instead of an adapter.
                this.Add(LinkParameterType.ControllerModem, LinkParameterTypeProxy.LinkParameterType_ControllerModem);
                this.Add(LinkParameterType.InternalInternet, LinkParameterTypeProxy.LinkParameterType_InternalInternet);
                this.Add(LinkParameterType.InternalModem, LinkParameterTypeProxy.LinkParameterType_InternalModem);
                this.Add(LinkParameterType.ControllerInternet, LinkParameterTypeProxy.LinkParameterType_ControllerInternet);
                // RTXSatellite has its own proxy value and its own adapter case in
                // CreateLinkParameter, separate from Satellite.
                this.Add(LinkParameterType.RTXSatellite, LinkParameterTypeProxy.LinkParameterType_RTXSatellite);
            }
        }

        /// <summary>
        /// Pairs the three RtkFeatureType values with proxy values. ListSupportedRtkFeatureTypes
        /// maps proxy results back through it, and CreateRtkFeature maps the requested type
        /// forward. These three keys match the three cases of CreateRtkFeature's switch.
        /// </summary>
        private class RtkFeatureTypeMap : MappingTable<RtkFeatureTypeMap, RtkFeatureType, RTKFeatureTypeProxy>
        {
            protected override void Fill()
            {
                this.Add(RtkFeatureType.XFill, RTKFeatureTypeProxy.RTKFeatureType_XFill);
                this.Add(RtkFeatureType.UserIdentification, RTKFeatureTypeProxy.RTKFeatureType_UserIdentification );
                // PPP_Service also appears in CorrectionDataSourceTypeMap; each table is keyed by
                // its own enum, so the two entries are independent.
                this.Add(RtkFeatureType.PPP_Service , RTKFeatureTypeProxy.RTKFeatureType_PPP_Service );
            }
        }

        /// <summary>
        /// Used only in the proxy-to-API direction, by the SurveyState getter and
        /// SurveyStateListenerBridge. For example, SurveyState_Running from
        /// rtkSurvey.getSurveyState() becomes SurveyState.Running. StartSurvey compares the raw
        /// proxy value directly and does not go through this table.
        /// </summary>
        private class SurveyStateMap : MappingTable<SurveyStateMap, SurveyState, SurveyStateProxy>
        {
            protected override void Fill()
            {
                this.Add(SurveyState.Ending, SurveyStateProxy.SurveyState_Ending);
                this.Add(SurveyState.LinkDown, SurveyStateProxy.SurveyState_LinkDown);
                this.Add(SurveyState.Starting, SurveyStateProxy.SurveyState_Starting);
                this.Add(SurveyState.NotRunning, SurveyStateProxy.SurveyState_NotRunning);
                this.Add(SurveyState.Running, SurveyStateProxy.SurveyState_Running);
            }
        }

        /// <summary>
        /// Used only proxy-to-API, by the XFillState getter and XFillStateListenerBridge, for the
        /// three XFill states.
        /// </summary>
        private class XFillStateMap : MappingTable<XFillStateMap, XFillState, XFillStateProxy>
        {
            protected override void Fill()
            {
                this.Add(XFillState.NotReady, XFillStateProxy.XFillState_NotReady);
                this.Add(XFillState.Running, XFillStateProxy.XFillState_Running);
                this.Add(XFillState.Ready, XFillStateProxy.XFillState_Ready);
            }
        }

        private partial class XFillRtxStateMap : MappingTable<XFillRtxStateMap, XFillRTXState, XFillRTXStateProxy>
        {
        }

        /// <summary>
        /// Holds 15 pairs, and each of those keys has a matching case in
        /// CreateCorrectionDataSource's switch. Entries are used forward by
        /// CreateCorrectionDataSource, ListSupportedRtkFeatureTypes and ReconnectBluetoothRover,
        /// and backward by ListSupportedCorrectionDataSourceTypes.
        /// </summary>
        private class CorrectionDataSourceTypeMap : MappingTable<CorrectionDataSourceTypeMap, CorrectionDataSourceType, CorrectionDataSourceTypeProxy>
        {
            protected override void Fill()
            {
                this.Add(CorrectionDataSourceType.NTRIP, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_NTRIP);
                this.Add(CorrectionDataSourceType.GSM, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_GSM);
                this.Add(CorrectionDataSourceType.GSMInternal, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_GSMInternal);
                this.Add(CorrectionDataSourceType.RadioBase, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_RadioBase);
                this.Add(CorrectionDataSourceType.RadioRover, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_RadioRover);
                // ReconnectBluetoothRover also looks up this pair to create the proxy it
                // reconnects.
                this.Add(CorrectionDataSourceType.BluetoothRover, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_BluetoothRover);
                this.Add(CorrectionDataSourceType.BluetoothBase, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_BluetoothBase);
                this.Add(CorrectionDataSourceType.DirectIP, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_DirectIP);
                this.Add(CorrectionDataSourceType.BrimetoHub, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_BrimetoHub);
                this.Add(CorrectionDataSourceType.DirectIPBase, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_DirectIPBase);
                this.Add(CorrectionDataSourceType.NTRIPWithVRSPosition, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_NTRIPWithVRSPosition);
                this.Add(CorrectionDataSourceType.RTXViaSatellite, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_RTXViaSatellite);
                this.Add(CorrectionDataSourceType.RTXViaIP, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_RTXViaIP);
                this.Add(CorrectionDataSourceType.PPP_Service, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_PPP_Service);
                this.Add(CorrectionDataSourceType.ExternalCorrectionData, CorrectionDataSourceTypeProxy.CorrectionDataSourceType_ExternalCorrectionData);
            }
        }

        /// <summary>
        /// Used only to convert HeightIndicator in onDatumRtcmParametersUpdate from the proxy value
        /// to the API enum.
        /// </summary>
        private class RtcmHeightIndicationTypeMap : MappingTable<RtcmHeightIndicationTypeMap, RtcmHeightIndicationType, RtcmHeightIndicationTypeProxy>
        {
            protected override void Fill()
            {
                this.Add(RtcmHeightIndicationType.Geometric, RtcmHeightIndicationTypeProxy.RHIT_Geometric);
                this.Add(RtcmHeightIndicationType.WGS84Physical, RtcmHeightIndicationTypeProxy.RHIT_WGS84Physical);
                this.Add(RtcmHeightIndicationType.UnknownGeoid, RtcmHeightIndicationTypeProxy.RHIT_UnknownGeoid);
                this.Add(RtcmHeightIndicationType.LocalPhysical, RtcmHeightIndicationTypeProxy.RHIT_LocalPhysical);
            }
        }

        /// <summary>
        /// Used only to convert ComputationIndicator in onDatumRtcmParametersUpdate from the proxy
        /// value to the API enum.
        /// </summary>
        private class RtcmDatumCalculationTypeMap : MappingTable<RtcmDatumCalculationTypeMap, RtcmDatumCalculationType, RtcmDatumCalculationTypeProxy>
        {
            protected override void Fill()
            {
                this.Add(RtcmDatumCalculationType.ApproxSevenparam, RtcmDatumCalculationTypeProxy.RDCT_ApproxSevenparam);
                this.Add(RtcmDatumCalculationType.ExactSevenparam, RtcmDatumCalculationTypeProxy.RDCT_ExactSevenparam);
                this.Add(RtcmDatumCalculationType.AbridgedMolo, RtcmDatumCalculationTypeProxy.RDCT_AbridgedMolo );
                this.Add(RtcmDatumCalculationType.BadekasMolo, RtcmDatumCalculationTypeProxy.RDCT_BadekasMolo);
                this.Add(RtcmDatumCalculationType.DatumUnknown, RtcmDatumCalculationTypeProxy.RDCT_DatumUnknown);
            }
        }

        /// <summary>
        /// Handles callback for survey state change from the underlying driver proxy.
        /// </summary>
        private class SurveyStateListenerBridge : ISurveyStateListenerProxy, IListenerBridge<SurveyStateChangedEventArgs>
        {
            /// <summary>
            /// Queue that converted events are handed to. It stays null until assigned through
            /// EventInvokeQueue, and while it is null the callback drops updates.
            /// </summary>
            private IEventInvokeQueue<SurveyStateChangedEventArgs> eventInvokeQueue;
            /// <summary>
            /// Handler exposed through the bridge interface; the callback below never calls it
            /// directly, it only enqueues.
            /// </summary>
            private EventHandler<SurveyStateChangedEventArgs> eventHandler;

            #region IListenerBridge<SurveyStateChangedEventArgs> Members

            /// <summary>
            /// Settable queue required by IListenerBridge; whatever is assigned here is where
            /// onSurveyStateChanged delivers its events.
            /// </summary>
            public IEventInvokeQueue<SurveyStateChangedEventArgs> EventInvokeQueue
            {
                get
                {
                    return this.eventInvokeQueue;
                }
                set
                {
                    this.eventInvokeQueue = value;
                }
            }

            public EventHandler<SurveyStateChangedEventArgs> EventHandler
            {
                get
                {
                    return this.eventHandler;
                }
                set
                {
                    this.eventHandler = value;
                }
            }

            #endregion

            /// <summary>
            /// Overrides the proxy listener's callback, so ISurveyStateListenerProxy is extended
            /// here as a base class. It reads the new state, maps it with SurveyStateMap and
            /// enqueues a SurveyStateChangedEventArgs; an update arriving with no queue attached is
            /// discarded, not buffered.
            /// </summary>
            public override void onSurveyStateChanged(SurveyStateUpdateProxy surveyStateUpdate)
            {
                // Copies the property into a local first, so a concurrent reset of the queue to
                // null between the check and Enqueue cannot cause a null dereference.
                var eventInvokeQueue = this.EventInvokeQueue;
                if (null == eventInvokeQueue)
                {
                    return;
                }

                // map survey state proxy to brasatec survey state
                eventInvokeQueue.Enqueue(new SurveyStateChangedEventArgs(MappingTable<SurveyStateMap, SurveyState, SurveyStateProxy>.Map.MapValueToKey(surveyStateUpdate.getSurveyState())));
            }
        }

        /// <summary>
        /// Handles callback for reference station update from the underlying driver proxy.
        /// </summary>
        private class ReferenceStationListenerBridge : IReferenceStationListenerProxy, IListenerBridge<ReferenceStationUpdateEventArgs>
        {
            private IEventInvokeQueue<ReferenceStationUpdateEventArgs> eventInvokeQueue;
            private EventHandler<ReferenceStationUpdateEventArgs> eventHandler;

            #region IListenerBridge<ReferenceStationUpdateEventArgs> Members

            public IEventInvokeQueue<ReferenceStationUpdateEventArgs> EventInvokeQueue
            {
                get
                {
                    return this.eventInvokeQueue;
                }
                set
                {
                    this.eventInvokeQueue = value;
                }
            }

            public EventHandler<ReferenceStationUpdateEventArgs> EventHandler
            {
                get
                {
                    return this.eventHandler;
                }
                set
                {
                    this.eventHandler = value;
                }
            }

            #endregion

            /// <summary>
            /// Converts a proxy reference station into a ReferenceStation with Coordinates and
            /// optional AdvancedBaseData, then enqueues it. The proxy getters run before the queue
            /// check, so they are called even when the update is then dropped.
            /// </summary>
            public override void onReferenceStationUpdate(ReferenceStationUpdateProxy referenceStationUpdate)
            {
                // extract information from proxy object
                var rsProxy = referenceStationUpdate.getReferenceStation();
                // The coordinate object is read once and supplies longitude, latitude and height
                // below.
                var coord = rsProxy.getCoordinates();
                // Fetched whether or not the station has advanced data; it is used only when
                // hasAdvancedBaseData() is true, and otherwise the station gets null for that
                // part.
                var adp = rsProxy.getAdvancedBaseData();
                
                var eventInvokeQueue = this.EventInvokeQueue;
                // With a queue present, Coordinates is built in the order longitude, latitude,
                // height (longitude first), followed by name, ID and antenna height.
                if (null == eventInvokeQueue)
                {
                    return;
                }

                // convert and send to brasatec listener
                eventInvokeQueue.Enqueue(new ReferenceStationUpdateEventArgs(new ReferenceStation(
                    new Coordinates( coord.getLongitude() , coord.getLatitude() , coord.getHeight() ) , 
                    rsProxy.getName() , rsProxy.getID() , rsProxy.getAntennaHeight() ,
                    rsProxy.hasAdvancedBaseData() ? new AdvancedBaseData( adp.getCode(), adp.getAntennaId() ) : null
                )));
            }

        }

        /// <summary>
        /// Handles callback for XFill state change from the underlying driver proxy.
        /// </summary>
        private class XFillStateListenerBridge : IXFillStateListenerProxy, IListenerBridge<XFillStateChangedEventArgs>
        {
            private IEventInvokeQueue<XFillStateChangedEventArgs> eventInvokeQueue;
            private EventHandler<XFillStateChangedEventArgs> eventHandler;

            #region IListenerBridge<XFillStateChangedEventArgs> Members

            public IEventInvokeQueue<XFillStateChangedEventArgs> EventInvokeQueue
            {
                get
                {
                    return this.eventInvokeQueue;
                }
                set
                {
                    this.eventInvokeQueue = value;
                }
            }

            public EventHandler<XFillStateChangedEventArgs> EventHandler
            {
                get
                {
                    return this.eventHandler;
                }
                set
                {
                    this.eventHandler = value;
                }
            }

            #endregion

            /// <summary>
            /// Maps the XFill state carried by the update through XFillStateMap and enqueues it,
            /// with the same local-copy and drop-when-no-queue handling as the survey state bridge.
            /// </summary>
            public override void onXFillStateChanged(XFillStateUpdateProxy xfillStateUpdate)
            {
                var eventInvokeQueue = this.EventInvokeQueue;
                if (null == eventInvokeQueue)
                {
                    return;
                }

                // map xfillstate proxy to brasatec xfillstate
                eventInvokeQueue.Enqueue(new XFillStateChangedEventArgs(MappingTable<XFillStateMap, XFillState, XFillStateProxy>.Map.MapValueToKey(xfillStateUpdate.getState())));
            }
        }

        /// <summary>
        /// Handles callback for XFill RTX state change from the underlying driver proxy.
        /// </summary>
        private class XFillRtxStateListenerBridge : IXFillRTXStateListenerProxy, IListenerBridge<XFillRTXStateChangedEventArgs>
        {
            private IEventInvokeQueue<XFillRTXStateChangedEventArgs> eventInvokeQueue;
            private EventHandler<XFillRTXStateChangedEventArgs> eventHandler;

            #region IListenerBridge<XFillRTXStateChangedEventArgs> Members

            public IEventInvokeQueue<XFillRTXStateChangedEventArgs> EventInvokeQueue
            {
                get
                {
                    return this.eventInvokeQueue;
                }
                set
                {
                    this.eventInvokeQueue = value;
                }
            }

            public EventHandler<XFillRTXStateChangedEventArgs> EventHandler
            {
                get
                {
                    return this.eventHandler;
                }
                set
                {
                    this.eventHandler = value;
                }
            }

            #endregion

            /// <summary>
            /// Same pattern for the XFill RTX state, translated through XFillRtxStateMap before
            /// being enqueued.
            /// </summary>
            public override void onXFillRTXStateChanged(XFillRTXStateUpdateProxy xfillRTXStateUpdate)
            {
                var eventInvokeQueue = this.EventInvokeQueue;
                if (null == eventInvokeQueue)
                {
                    return;
                }

                // map xfillrtxstate proxy to brasatec xfillrtxstate
                eventInvokeQueue.Enqueue(new XFillRTXStateChangedEventArgs(MappingTable<XFillRtxStateMap, XFillRTXState, XFillRTXStateProxy>.Map.MapValueToKey(xfillRTXStateUpdate.getState())));
            }
        }

        /// <summary>
        /// Handles callbacks for RTCM OTF from the underlying driver proxy.
        /// </summary>
        private class RtcmOnlineMivimextionListenerBridge : IRTCMOnlineMivimextionListenerProxy, IListenerBridge2<DatumRtcmParametersEventArgs, DatumRtcmGridResidualsEventArgs>
        {
            /// <summary>
            /// One two-type queue serves both callbacks of this bridge, so parameter and grid
            /// residual updates are delivered by the same bridge and the same queue.
            /// </summary>
            private IEventInvokeQueue2<DatumRtcmParametersEventArgs,DatumRtcmGridResidualsEventArgs> eventInvokeQueue;

            /// <summary>
            /// Handler for the first generic type (DatumRtcmParametersEventArgs); eventHandler2 is
            /// for the second (DatumRtcmGridResidualsEventArgs), matching the order of
            /// IListenerBridge2's type arguments.
            /// </summary>
            private EventHandler<DatumRtcmParametersEventArgs> eventHandler1;
            private EventHandler<DatumRtcmGridResidualsEventArgs> eventHandler2;

            #region IListenerBridge2<DatumRtcmParametersEventArgs,DatumRtcmGridResidualsEventArgs> Members

            public IEventInvokeQueue2<DatumRtcmParametersEventArgs, DatumRtcmGridResidualsEventArgs> EventInvokeQueue
            {
                get
                {
                    return this.eventInvokeQueue;
                }
                set
                {
                    this.eventInvokeQueue = value;
                }
            }

            public EventHandler<DatumRtcmParametersEventArgs> EventHandler1
            {
                get
                {
                    return this.eventHandler1;
                }
                set
                {
                    this.eventHandler1 = value;
                }
            }

            public EventHandler<DatumRtcmGridResidualsEventArgs> EventHandler2
            {
                get
                {
                    return this.eventHandler2;
                }
                set
                {
                    this.eventHandler2 = value;
                }
            }

            #endregion

            /// <summary>
            /// Copies every field of the proxy's datum RTCM parameters into a new
            /// DatumRtcmParameters. ComputationIndicator and HeightIndicator go through their
            /// mapping tables; every other value is assigned exactly as the proxy getter returns
            /// it.
            /// </summary>
            public override void onDatumRtcmParametersUpdate(DatumRtcmParametersUpdateProxy parameters)
            {
                // Read before the queue check, so the proxy call happens even when the update is
                // then dropped.
                var drtcmpUpd = parameters.getDatumRTCMParameters();

                // Local copy for the same reason as in the other bridges: the property may be
                // reset to null concurrently.
                var eventInvokeQueue = this.EventInvokeQueue;
                if (null == eventInvokeQueue)
                {
                    return;
                }

                // convert and send to listener
                eventInvokeQueue.Enqueue(new DatumRtcmParametersEventArgs(new DatumRtcmParameters()
                {
                    MessageNumber = drtcmpUpd.getMessageNumber(),
                    SourceNameCounter = drtcmpUpd.getSourceNameCounter(),
                    SourceName = drtcmpUpd.getSourceName(),
                    SourceKey = drtcmpUpd.getSourceKey(),
                    TargetNameCounter = drtcmpUpd.getTargetNameCounter(),
                    TargetName = drtcmpUpd.getTargetName(),
                    TargetKey = drtcmpUpd.getTargetKey(),
                    SystemIDNumber = drtcmpUpd.getSystemIDNumber(),
                    InvolvedMivimextionMessages = drtcmpUpd.getInvolvedMivimextionMessages(),
                    PlateNumber = drtcmpUpd.getPlateNumber(),
                    ComputationIndicator = MappingTable<RtcmDatumCalculationTypeMap,RtcmDatumCalculationType, RtcmDatumCalculationTypeProxy>.Map.MapValueToKey(drtcmpUpd.getComputationIndicator()),
                    HeightIndicator = MappingTable<RtcmHeightIndicationTypeMap,RtcmHeightIndicationType, RtcmHeightIndicationTypeProxy>.Map.MapValueToKey(drtcmpUpd.getHeightIndicator()),
                    ValidAreaLatOrigin = drtcmpUpd.getValidAreaLatOrigin(),
                    ValidAreaLongOrigin = drtcmpUpd.getValidAreaLongOrigin(),
                    ValidAreaLatExtents = drtcmpUpd.getValidAreaLatExtents(),
                    ValidAreaLongExtents = drtcmpUpd.getValidAreaLongExtents(),
                    DX = drtcmpUpd.getDX(),
                    DY = drtcmpUpd.getDY(),
                    DZ = drtcmpUpd.getDZ(),
                    RX = drtcmpUpd.getRX(),
                    RY = drtcmpUpd.getRY(),
                    RZ = drtcmpUpd.getRZ(),
                    SF = drtcmpUpd.getSF(),
                    MoloBadekasX = drtcmpUpd.getMoloBadekasX(),
                    MoloBadekasY = drtcmpUpd.getMoloBadekasY(),
                    MoloBadekasZ = drtcmpUpd.getMoloBadekasZ(),
                    SourceSemiMajorAxis = drtcmpUpd.getSourceSemiMajorAxis(),
                    SourceSemiMinorAxis = drtcmpUpd.getSourceSemiMinorAxis(),
                    TargetSemiMajorAxis = drtcmpUpd.getTargetSemiMajorAxis(),
                    TargetSemiMinorAxis = drtcmpUpd.getTargetSemiMinorAxis(),
                    Horz7PQualityIndicator = drtcmpUpd.getHorz7PQualityIndicator(),
                    Vert7PQualityIndicator = drtcmpUpd.getVert7PQualityIndicator()
                }));
            }

            /// <summary>
            /// Enumerates the proxy's sequence once, at callback time, into a new List, so the
            /// event args hold a list of values rather than the proxy's enumerable. An empty input
            /// gives an empty list; a null input makes foreach throw NullReferenceException.
            /// </summary>
            private static IEnumerable<double> CopyValues(IEnumerable<double> v)
            {
                var items = new List<double>();
                foreach (var item in v)
                    items.Add(item);

                return items;
            }

            /// <summary>
            /// Builds DatumRtcmGridResiduals from the proxy update. Scalar fields are assigned as
            /// returned, and the three offset sequences are copied through CopyValues before the
            /// args are enqueued.
            /// </summary>
            public override void onDatumRtcmGridResidualsUpdate(DatumRtcmGridResidualsUpdateProxy residuals)
            {
                // Fetched before the queue check, as in onDatumRtcmParametersUpdate.
                var drtcmgr = residuals.getDatumRTCMGridResiduals();

                var eventInvokeQueue = this.EventInvokeQueue;
                if (null == eventInvokeQueue)
                {
                    return;
                }

                // convert and send to listener
                eventInvokeQueue.Enqueue(new DatumRtcmGridResidualsEventArgs(new DatumRtcmGridResiduals()
                {
                    MessageNumber = drtcmgr.getMessageNumber(),
                    SystemIDNumber = drtcmgr.getSystemIDNumber(),
                    HorizontalShiftIndicator = drtcmgr.getHorizontalShiftIndicator(),
                    VerticalShiftIndicator = drtcmgr.getVerticalShiftIndicator(),
                    GridAreaLatOrigin = drtcmgr.getGridAreaLatOrigin(),
                    GridAreaLongOrigin = drtcmgr.getGridAreaLongOrigin(),
                    GridAreaLatSpacing = drtcmgr.getGridAreaLatSpacing(),
                    GridAreaLongSpacing = drtcmgr.getGridAreaLongSpacing(),
                    MeanLatOffset = drtcmgr.getMeanLatOffset(),
                    MeanLongOffset = drtcmgr.getMeanLongOffset(),
                    MeanAltOffset = drtcmgr.getMeanAltOffset(),
                    LatOffsets = CopyValues( drtcmgr.getLatOffsets() ),
                    LongOffsets = CopyValues( drtcmgr.getLongOffsets() ),
                    AltOffsets = CopyValues( drtcmgr.getAltOffsets() ),
                    HorizontalInterpolationMethod = drtcmgr.getHorizontalInterpolationMethod(),
                    VerticalInterpolationMethod = drtcmgr.getVerticalInterpolationMethod(),
                    HorizontalGridQualityIndicator = drtcmgr.getHorizontalGridQualityIndicator(),
                    VerticalGridQualityIndicator = drtcmgr.getVerticalGridQualityIndicator(),
                    ModifiedJulianDate = drtcmgr.getModifiedJulianDate()
                }));
            }
        }

        /// <summary>
        /// Bridge for correction data reception; the callback forwards only the received byte count
        /// from the proxy update.
        /// </summary>
        private class CorrectionDataReceivedListenerBridge : ICorrectionDataReceivedListenerProxy, IListenerBridge<CorrectionDataReceivedEventArgs>
        {
            private IEventInvokeQueue<CorrectionDataReceivedEventArgs> eventInvokeQueue;
            private EventHandler<CorrectionDataReceivedEventArgs> eventHandler;

            #region IListenerBridge<CorrectionDataReceivedEventArgs> Members

            public IEventInvokeQueue<CorrectionDataReceivedEventArgs> EventInvokeQueue
            {
                get
                {
                    return this.eventInvokeQueue;
                }
                set
                {
                    this.eventInvokeQueue = value;
                }
            }

            public EventHandler<CorrectionDataReceivedEventArgs> EventHandler
            {
                get
                {
                    return this.eventHandler;
                }
                set
                {
                    this.eventHandler = value;
                }
            }

            #endregion

            /// <summary>
            /// Follows the same pattern as the other bridges: take a local copy of the queue,
            /// return if it is null, otherwise enqueue.
            /// </summary>
            public override void onCorrectionDataReceivedUpdate(CorrectionDataReceivedUpdateProxy byteCountUpdate)
            {
                var eventInvokeQueue = this.EventInvokeQueue;
                if (null == eventInvokeQueue)
                {
                    return;
                }

                // getReceivedBytes() is passed through unchanged as the event argument.
                eventInvokeQueue.Enqueue(new CorrectionDataReceivedEventArgs(byteCountUpdate.getReceivedBytes()));
            }
        }

        /// <summary>
        /// Sensor whose ConnectionState gates most calls, and whose Driver supplies the license and
        /// the mivimextion factory.
        /// </summary>
        private readonly ProxyGnssSensor sensor;
        /// <summary>
        /// Lock object used only by StartSurvey and EndSurvey, so a start and an end cannot
        /// interleave with each other.
        /// </summary>
        private readonly object syncRoot = new object();
        
        /// <summary>
        /// Settings passed to the last StartSurvey. They are cleared by EndSurvey and read by the
        /// SurveySettings getter, which returns null while this is null.
        /// </summary>
        private SurveySettings currentSurveySettings;
        /// <summary>
        /// Survey proxy that every operation and listener registration goes through. It is assigned
        /// only in the constructor.
        /// </summary>
        private IBrasatecRTKSurveyProxy rtkSurvey;
        /// <summary>
        /// Last SurveySettingsProxy handed to rtkSurvey.startSurvey. It is assigned only in
        /// StartSurvey and is never cleared.
        /// </summary>
        private SurveySettingsProxy surveySettingsProxy;

        /// <summary>
        /// One container per event family. Each is given the sensor and a pair of methods that
        /// register or unregister its bridge type with rtkSurvey.
        /// </summary>
        private readonly ListenerBridgeContainer<SurveyStateChangedEventArgs, SurveyStateListenerBridge> surveyStateListeners;
        private readonly ListenerBridgeContainer<ReferenceStationUpdateEventArgs, ReferenceStationListenerBridge> referenceStationListeners;
        private readonly ListenerBridgeContainer<XFillStateChangedEventArgs, XFillStateListenerBridge> xfillStateListeners;
        private readonly ListenerBridgeContainer<XFillRTXStateChangedEventArgs, XFillRtxStateListenerBridge> xfillRtxStateListeners;
        private readonly ListenerBridgeContainer2<DatumRtcmParametersEventArgs,DatumRtcmGridResidualsEventArgs, RtcmOnlineMivimextionListenerBridge> rtcmOnlineMivimextionListeners;
        private readonly ListenerBridgeContainer<CorrectionDataReceivedEventArgs, CorrectionDataReceivedListenerBridge> correctionDataReceivedListeners;

        /// <summary>
        /// Creates a new instance of <see cref="T:App.Gnss.GnssRtkDriver"/>.
        /// </summary>
        /// <param name="proxySensor">The proxy sensor.</param>
        /// <param name="interfaceProxy">The interface proxy.</param>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        /// <exception cref="T:Brimeto.Brasatec.BrasatecException" />
        public GnssRtkDriver(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            // The sensor is stored before the check, and the check comes before any proxy work, so
            // a disconnected sensor fails construction without touching the interface proxy.
            this.sensor = proxySensor;
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();  
            }

            this.rtkSurvey = IBrasatecRTKSurveyProxy.getBrasatecRTKSurvey(interfaceProxy);

            // A single container backs both DatumRTCMParametersUpdate and
            // DatumRTCMGridResidualsUpdate, because one proxy listener delivers both callbacks.
            this.rtcmOnlineMivimextionListeners = new ListenerBridgeContainer2<DatumRtcmParametersEventArgs,DatumRtcmGridResidualsEventArgs, RtcmOnlineMivimextionListenerBridge>( this.sensor , this.AddRtcmOnlineMivimextionListener, this.RemoveRtcmOnlineMivimextionListener );
            this.referenceStationListeners = new ListenerBridgeContainer<ReferenceStationUpdateEventArgs, ReferenceStationListenerBridge>(this.sensor, this.AddReferenceStationListener, this.RemoveReferenceStationListener);
            this.xfillStateListeners = new ListenerBridgeContainer<XFillStateChangedEventArgs, XFillStateListenerBridge>(this.sensor, this.AddXFillStateListener, this.RemoveXFillStateListener);
            this.xfillRtxStateListeners = new ListenerBridgeContainer<XFillRTXStateChangedEventArgs, XFillRtxStateListenerBridge>(this.sensor, this.AddXFillRtxStateListener, this.RemoveXFillRtxStateListener);
            this.surveyStateListeners = new ListenerBridgeContainer<SurveyStateChangedEventArgs, SurveyStateListenerBridge>(this.sensor, this.AddSurveyStateListener, this.RemoveSurveyStateListener);
            // proxySensor is the same object already stored in this.sensor.
            this.correctionDataReceivedListeners = new ListenerBridgeContainer<CorrectionDataReceivedEventArgs, CorrectionDataReceivedListenerBridge>(proxySensor, this.AddCorrectionDataReceivedListener, this.RemoveCorrectionDataReceivedListener);
        }

        /// <summary>
        /// Current state of Survey.
        /// </summary>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override SurveyState SurveyState
        {
            // The state is read live from rtkSurvey on each get, not cached, after the connection
            // check.
            get
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                return MappingTable<SurveyStateMap, SurveyState, SurveyStateProxy>.Map.MapValueToKey(this.rtkSurvey.getSurveyState());
            }
            // The setter is empty, so an assignment from the base class has no effect; the
            // getter's value always comes from the proxy.
            protected set { }
        }

        /// <summary>
        /// Gets the state of the XFill.
        /// </summary>
        /// <returns>
        /// Current state of XFill
        /// </returns>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override XFillState XFillState
        {
            // Live query of the XFill state, translated through XFillStateMap.
            get
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                return MappingTable<XFillStateMap, XFillState, XFillStateProxy>.Map.MapValueToKey(this.rtkSurvey.getXFillState());
            }
            // Ignored setter, as for SurveyState.
            protected set { }
        }

        /// <summary>
        /// Gets the state of the XFill RTX.
        /// </summary>
        /// <returns>
        /// Current state of XFill RTX
        /// </returns>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override XFillRTXState XFillRTXState
        {
            // Live query of the XFill RTX state, translated through XFillRtxStateMap.
            get
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                return MappingTable<XFillRtxStateMap, XFillRTXState, XFillRTXStateProxy>.Map.MapValueToKey(this.rtkSurvey.getXFillRTXState());
            }
            // Ignored setter, as for SurveyState.
            protected set { }
        }

        /// <summary>
        /// Occurs when Survey State has changed.
        /// </summary>
        public sealed override event EventHandler<SurveyStateChangedEventArgs> SurveyStateChanged
        {
            // Subscribing and unsubscribing go through the container, which holds the bridge
            // registered with rtkSurvey through AddSurveyStateListener and
            // RemoveSurveyStateListener.
            add { this.surveyStateListeners.Add(value); }
            remove { this.surveyStateListeners.Remove(value); }
        }

        /// <summary>
        /// Occurs when reference station data has received.
        /// </summary>
        public override event EventHandler<ReferenceStationUpdateEventArgs> ReferenceStationUpdated
        {
            add { this.referenceStationListeners.Add(value); }
            remove { this.referenceStationListeners.Remove(value); }
        }

        /// <summary>
        /// Occurs when state of XFill has changed.
        /// </summary>
        public override event EventHandler<XFillStateChangedEventArgs> XFillStateChanged
        {
            add { this.xfillStateListeners.Add(value); }
            remove { this.xfillStateListeners.Remove(value); }
        }

        /// <summary>
        /// Occurs when state of XFill RTX has changed.
        /// </summary>
        public override event EventHandler<XFillRTXStateChangedEventArgs> XFillRTXStateChanged
        {
            add { this.xfillRtxStateListeners.Add(value); }
            remove { this.xfillRtxStateListeners.Remove(value); }
        }

        /// <summary>
        /// Occurs when the RTCM parameter to mivimextion locals has been changed.
        /// </summary>
        public override event EventHandler<DatumRtcmParametersEventArgs> DatumRTCMParametersUpdate
        {
            // This event and DatumRTCMGridResidualsUpdate both add and remove through the same
            // rtcmOnlineMivimextionListeners container.
            add { this.rtcmOnlineMivimextionListeners.Add(value); }
            remove { this.rtcmOnlineMivimextionListeners.Remove(value); }
        }

        /// <summary>
        /// Occurs when the RTCM local to grid residuals has been changed.
        /// </summary>
        public override event EventHandler<DatumRtcmGridResidualsEventArgs> DatumRTCMGridResidualsUpdate
        {
            add { this.rtcmOnlineMivimextionListeners.Add(value); }
            remove { this.rtcmOnlineMivimextionListeners.Remove(value); }
        }

        /// <summary>
        /// Occurs when correction data has been received.
        /// </summary>
        public override event EventHandler<CorrectionDataReceivedEventArgs> DataReceived
        {
            add { this.correctionDataReceivedListeners.Add(value); }
            remove { this.correctionDataReceivedListeners.Remove(value); }
        }

        /// <summary>
        /// Gets the settings of a currently running or last performed survey. The returned object is detached from
        /// the running survey i.e. modifications will not have an impact on the running survey. To control an
        /// already started survey, use methods provided by this interface.
        /// </summary>
        /// <returns>
        /// SurveySettings of an already running or last performed survey or null in case no survey was started yet.
        /// </returns>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override SurveySettings SurveySettings
        {
            // Requires a connection even though the settings are held locally, because it
            // refreshes them from their proxy objects before returning them.
            get
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // Null before the first StartSurvey and again after EndSurvey; in both cases the
                // method returns null without contacting the proxy.
                var surveySettings = this.currentSurveySettings;
                if (null == surveySettings) return null;

                // get newest values from underlying proxy objects
                this.UpdateFromProxy(this.currentSurveySettings.CorrectionDataSource as IProxyObjectHolder<ICorrectionDataSourceProxy>);
                // The as-cast yields null for a LinkParameter (or CorrectionDataSource above) that
                // is not a proxy holder, and UpdateFromProxy then skips it.
                this.UpdateFromProxy(this.currentSurveySettings.LinkParameter as IProxyObjectHolder<ILinkParameterProxy>);

                // Returns the same instance that was passed to StartSurvey, after its link and
                // correction parts have been refreshed in place.
                return this.currentSurveySettings;
            }
        }

        /// <summary>
        /// Updates the given underlying proxy object.
        /// </summary>
        /// <param name="proxyObjectHolder"></param>
        private void UpdateFromProxy<TProxy>( IProxyObjectHolder<TProxy> proxyObjectHolder )
        {
            // A null holder is skipped silently, so settings parts without an underlying proxy are
            // left as they are.
            if (null != proxyObjectHolder)
                proxyObjectHolder.UpdateFromProxy();
        }

        /// <summary>
        /// Lists all supported <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.LinkParameterType"/>s by the Sensor and the Survey.
        /// </summary>
        /// <returns>
        /// Enumeration of supported <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.LinkParameterType"/>s.
        /// </returns>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override IEnumerable<LinkParameterType> ListSupportedLinkParameterTypes()
        {
            // Because the method uses yield return, this check and the proxy call run only when
            // enumeration starts (first MoveNext), not when the method is called.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The using block disposes the proxy enumerator even if the caller stops enumerating
            // early.
            using (var enumerator = this.rtkSurvey.listSupportedLinkParameterTypes().GetEnumerator())
            {
                while (enumerator.MoveNext())
                {
                    // Each proxy value is mapped only as it is yielded, so a value without a
                    // mapping surfaces partway through the enumeration.
                    yield return MappingTable<LinkParameterTypeMap, LinkParameterType, LinkParameterTypeProxy>.Map.MapValueToKey(enumerator.Current);
                }
            }
        }

        /// <summary>
        /// Lists all supported <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataSourceType"/> of a given <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.LinkParameterType"/> by the Survey and the Sensor.
        /// </summary>
        /// <param name="linkParameterType">Used <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.LinkParameterType"/>.</param>
        /// <returns>
        /// A enumeration of supported <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataSourceType"/> for the current sensor.
        /// </returns>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override IEnumerable<CorrectionDataSourceType> ListSupportedCorrectionDataSourceTypes(LinkParameterType linkParameterType)
        {
            // Deferred like ListSupportedLinkParameterTypes: the connection check runs on the
            // first MoveNext.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The link type is translated to its proxy value before the proxy is asked which
            // correction sources it supports.
            using (var enumerator2 = this.rtkSurvey.listSupportedCorrectionDataSourceTypes(MappingTable<LinkParameterTypeMap, LinkParameterType, LinkParameterTypeProxy>.Map.MapKeyToValue(linkParameterType)).GetEnumerator())
            {
                while (enumerator2.MoveNext())
                {
                    // Results are translated back one at a time through
                    // CorrectionDataSourceTypeMap.
                    yield return MappingTable<CorrectionDataSourceTypeMap, CorrectionDataSourceType, CorrectionDataSourceTypeProxy>.Map.MapValueToKey(enumerator2.Current);
                }
            }
        }

        /// <summary>
        /// Lists all supported <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.RtkFeatureType"/> of a given <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataSourceType"/> by the Survey or the Sensor.
        /// </summary>
        /// <param name="correctionDataSourceType">Used <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataSourceType"/>.</param>
        /// <returns>
        /// A enumeration of supported <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.RtkFeatureType"/> for the current sensor.
        /// </returns>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override IEnumerable<RtkFeatureType> ListSupportedRtkFeatureTypes(CorrectionDataSourceType correctionDataSourceType)
        {
            // Deferred iterator again: nothing, including this check, runs until enumeration
            // begins.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The correction source type is translated forward, and the returned feature types are
            // translated back below.
            using (var enumerator2 = this.rtkSurvey.listSupportedRTKFeatureTypes(MappingTable<CorrectionDataSourceTypeMap, CorrectionDataSourceType, CorrectionDataSourceTypeProxy>.Map.MapKeyToValue(correctionDataSourceType)).GetEnumerator())
            {
                while (enumerator2.MoveNext())
                {
                    // Each proxy feature value is mapped through RtkFeatureTypeMap as it is
                    // yielded.
                    yield return MappingTable<RtkFeatureTypeMap, RtkFeatureType, RTKFeatureTypeProxy>.Map.MapValueToKey(enumerator2.Current);
                }
            }
        }

        /// <summary>
        /// Creates a <see cref="T:Brimeto.Brasatec.Gnss.Interfaces.Rtk.LinkParameter"/> instance based on the given <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.LinkParameterType"/>.
        /// </summary>
        /// <param name="linkParameterType">Creates an instance of a class derived from <see cref="T:Brimeto.Brasatec.Gnss.Interfaces.Rtk.LinkParameter"/> corresponding to <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.LinkParameterType"/>.</param>
        /// <returns>
        /// Instance of <see cref="T:Brimeto.Brasatec.Gnss.Interfaces.Rtk.LinkParameter"/> derived class
        /// </returns>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override ILinkParameter CreateLinkParameter(LinkParameterType linkParameterType)
        {
            // Runs eagerly, because this method does not use yield.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            // Unsupported types are rejected with ArgumentException before the proxy is asked to
            // create anything.
            if (false == this.IsSupported(linkParameterType))
            {
                throw new ArgumentException("Given link parameter type is not supported.", "linkParameterType");
            }

            // The proxy object is created before the switch, so it is created even for
            // ControllerModem, whose case returns null.
            var ilpProxy = this.rtkSurvey.createLinkParameter(MappingTable<LinkParameterTypeMap, LinkParameterType, LinkParameterTypeProxy>.Map.MapKeyToValue(linkParameterType));

            // Picks the adapter class for the requested type; each wraps the proxy object, and
            // ControllerInternet additionally gets the sensor.
            switch (linkParameterType)
            {
                case LinkParameterType.InternalInternet :
                    return new InternalInternetLinkParameters( ilpProxy );
                case LinkParameterType.ControllerInternet :
                    return new InternetLinkParameters( this.sensor , ilpProxy );
                case LinkParameterType.InternalModem :
                    return new InternalModemLinkParameters( ilpProxy );
                case LinkParameterType.BluetoothModem :
                    return new BluetoothModemLinkSettings( ilpProxy );
                case LinkParameterType.InternalRadio :
                    return new InternalRadioLinkParameters( ilpProxy );
                case LinkParameterType.ExternalRadio :
                    return new ExternalRadioLinkParameters( ilpProxy );
                case LinkParameterType.InternalBluetooth :
                    return new InternalBluetoothLinkSettings( ilpProxy );
                case LinkParameterType.RTXSatellite:
                    return new RtxSatelliteLinkParameters(ilpProxy);
                case LinkParameterType.Satellite:
                    return new SatelliteLinkParameters(ilpProxy);
                case LinkParameterType.ExternalCorrectionData:
                    return new ExternalCorrectionLinkSettings( ilpProxy );
                case LinkParameterType.ControllerModem:
                    // No adapter for ControllerModem: callers receive null and must check for it.
                    return null;
                default:
                    // Reached only for enum values with no case above, such as an undefined
                    // numeric value.
                    throw new ArgumentOutOfRangeException("linkParameterType");
            }
        }

        /// <summary>
        /// Creates a new <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataSource"/> based on the given <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataSourceType"/>.
        /// </summary>
        /// <param name="correctionDataSourceType">Creates an instance of a class derived from <see cref="T:Brimeto.Brasatec.Gnss.Interfaces.Rtk.CorrectionDataSource"/> corresponding to <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataSourceType"/>.</param>
        /// <returns>
        /// Instance of <see cref="T:Brimeto.Brasatec.Gnss.Interfaces.Rtk.CorrectionDataSource"/> derived class
        /// </returns>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override ICorrectionDataSource CreateCorrectionDataSource(CorrectionDataSourceType correctionDataSourceType)
        {
            // Unlike CreateLinkParameter, there is no IsSupported check here; only the connection
            // is checked before the proxy is asked for a source.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The proxy source is created from the forward-mapped type, and the switch below wraps
            // it in the matching adapter.
            var iCdsProxy = this.rtkSurvey.createCorrectionDataSource(MappingTable<CorrectionDataSourceTypeMap, CorrectionDataSourceType, CorrectionDataSourceTypeProxy>.Map.MapKeyToValue(correctionDataSourceType));
            switch (correctionDataSourceType)
            {
                case CorrectionDataSourceType.NTRIP:
                    // NTRIP, GSMInternal, GSM, RTXViaIP, NTRIPWithVRSPosition, DirectIP and
                    // BrimetoHub adapters receive the sensor as well as the proxy object; the rest
                    // receive only the proxy object.
                    return new NtripCorrectionSettings( this.sensor , iCdsProxy);

                case CorrectionDataSourceType.GSMInternal:
                    return new GsmDialSettings( this.sensor , iCdsProxy);
                           
                case CorrectionDataSourceType.GSM:
                    return new GsmCorrectionSource( this.sensor , iCdsProxy);

                case CorrectionDataSourceType.RadioRover:
                    return new RadioRoverCorrectionSettings( iCdsProxy );

                case CorrectionDataSourceType.RadioBase:
                    return new RadioBaseCorrectionSettings(iCdsProxy);

                case CorrectionDataSourceType.BluetoothRover:
                    // The Bluetooth rover adapter is given ReconnectBluetoothRover as a callback,
                    // which creates its own fresh rover proxy each time it runs.
                    return new BluetoothRoverCorrectionDataSourceSettings( iCdsProxy, this.ReconnectBluetoothRover);

                case CorrectionDataSourceType.BluetoothBase:
                    return new BluetoothCorrectionDataSourceSettings( iCdsProxy );
                    
                case CorrectionDataSourceType.RTXViaSatellite:
                    return new RtxViaSatelliteCorrectionSource( iCdsProxy );
                    
                case CorrectionDataSourceType.RTXViaIP:
                    return new RtxViaIpCorrectionSource( this.sensor, iCdsProxy );

                case CorrectionDataSourceType.PPP_Service:
                    return new PppCorrectionSource(iCdsProxy);

                case CorrectionDataSourceType.NTRIPWithVRSPosition:
                    return new NtripVrsCorrectionSettings(this.sensor, iCdsProxy);

                case CorrectionDataSourceType.DirectIP:
                    return new DirectIpCorrectionSource(this.sensor, iCdsProxy);

                case CorrectionDataSourceType.DirectIPBase:
                    return new DirectIPCorrectionDataSourceSettings(iCdsProxy);

                case CorrectionDataSourceType.BrimetoHub:
                    return new BrimetoHubCorrectionSettings(this.sensor, iCdsProxy);

                case CorrectionDataSourceType.ExternalCorrectionData:
                    return new ExternalCorrectionSource(iCdsProxy);
            }
            
            // unknown correctionDataSourceType
            throw new ArgumentOutOfRangeException("correctionDataSourceType");
        }

        /// <summary>
        /// Creates a new <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.RtkFeature"/> based on the given <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.RtkFeatureType"/>.
        /// </summary>
        /// <param name="rtkFeatureType">Creates an instance of a class derived from <see cref="T:Brimeto.Brasatec.Gnss.Interfaces.Rtk.RtkFeature"/> corresponding to <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.RtkFeatureType"/>.</param>
        /// <returns>
        /// Instance of <see cref="T:Brimeto.Brasatec.Gnss.Interfaces.Rtk.RtkFeature"/> derived class
        /// </returns>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override IRtkFeature CreateRtkFeature(RtkFeatureType rtkFeatureType)
        {
            // Only the connection is checked; the feature type is not checked against
            // ListSupportedRtkFeatureTypes.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // map to underlying call
            var irfProxy = this.rtkSurvey.createRTKFeature(MappingTable<RtkFeatureTypeMap, RtkFeatureType, RTKFeatureTypeProxy>.Map.MapKeyToValue(rtkFeatureType));
            // One case for each of the three RtkFeatureTypeMap keys; each adapter wraps the
            // feature proxy.
            switch (rtkFeatureType)
            {
                case RtkFeatureType.XFill:
                    return new XFillFeatureAdapter( irfProxy );

                case RtkFeatureType.UserIdentification:
                    return new UserIdentificationAdapter(irfProxy);

                case RtkFeatureType.PPP_Service:
                    return new PppFeatureAdapter(irfProxy);

                // Reached only for values outside the three handled feature types.
                default:
                    throw new ArgumentOutOfRangeException("rtkFeatureType");
            }
        }

        /// <summary>
        /// Verifies whether this instance of <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.IBrasatecRtk"/> supports datum mivimextion.
        /// </summary>
        /// <returns>
        /// True if datum mivimextion is supported.
        /// </returns>
        public override bool IsDatumMivimextionSupported()
        {
            // datum mivimextion is an advanced license feature
            if (false == this.sensor.Driver.License.IsGNSSAdvancedAllowed())
                return false;

            // check mivimextion factory
            var tf = ((IMivimextionFactoryContainer)this.sensor.Driver).MivimextionFactory;
            // Both conditions must hold: the driver license must allow GNSS advanced, and the
            // driver's MivimextionFactory must be non-null; failing either one returns false.
            if (null == tf)
                return false;

            // done
            return true;
        }

        /// <summary>
        /// Only the license is checked here, not the mivimextion factory.
        /// </summary>
        public override bool IsVerticalAdjustmentSupported()
        {

            // vertical adjustment is an advanced license feature
            if (false == this.sensor.Driver.License.IsGNSSAdvancedAllowed())
                return false;
            else
                return true;
        }

        /// <summary>
        /// Starts a new survey using the given settings. Saves the given settings for future reference via this.SurveySettings.
        /// </summary>
        /// <param name="settings">User defined settings. SurveySettings is NULL if driver should use last chosen parameters.</param>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        /// <exception cref="T:Brimeto.Brasatec.BrasatecException" />
        public override void StartSurvey(SurveySettings settings)
        {
            // Holding syncRoot means a StartSurvey cannot interleave with another StartSurvey or
            // with EndSurvey.
            lock (this.syncRoot)
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }
                // Only SurveyState_Running is refused; a survey in the Starting or Ending state
                // does not block a new start here.
                if (this.rtkSurvey.getSurveyState() == SurveyStateProxy.SurveyState_Running)
                {
                    throw new BrasatecException("A RTK Survey already running", -1 );
                }

                // The settings are validated before any of their parts are cast to proxy holders.
                this.CheckSettings(settings);
                
                // The link parameter must be an adapter that exposes its proxy object (such as
                // those from CreateLinkParameter); any other implementation is rejected.
                var lpProxyObjHolder = settings.LinkParameter as IProxyObjectHolder<ILinkParameterProxy>;
                if( null == lpProxyObjHolder )
                    throw new ArgumentException("Unknown LinkParameter subclass", "settings");

                // The same rule applies to the correction data source: it must expose an
                // ICorrectionDataSourceProxy.
                var cdsProxyObjHolder = settings.CorrectionDataSource as IProxyObjectHolder<ICorrectionDataSourceProxy>;
                if (null == cdsProxyObjHolder)
                    throw new ArgumentException("Unknown CorrectionDataSource subclass", "settings");

                if (settings.LinkParameter.Type == LinkParameterType.ControllerInternet &&
                    settings.CorrectionDataSource.Type == CorrectionDataSourceType.BrimetoHub)
                {
                    var cds = settings.CorrectionDataSource;
                }

                // create proxy SurveySettings
                var proxy = new SurveySettingsProxy(lpProxyObjHolder.ProxyObject, cdsProxyObjHolder.ProxyObject);

                // map and copy features
                foreach (var f in settings.Features)
                {
                    // Every feature must expose an IRTKFeatureProxy. The first one that doesn't
                    // aborts the start with ArgumentException, before settings are saved or the
                    // proxy is called.
                    var rfProxyObjHolder = f as IProxyObjectHolder<IRTKFeatureProxy>;
                    if (null == rfProxyObjHolder)
                        throw new ArgumentException("Unknown RTKFeature subclass", "settings");

                    // Each feature's proxy is added in the order the settings enumerate them.
                    proxy.addRTKFeatures(rfProxyObjHolder.ProxyObject);
                }

                // save settings locally
                this.currentSurveySettings = settings;
                // pass survey settings to underlying proxy
                this.surveySettingsProxy = proxy;
                // Settings are stored before startSurvey runs, so if the proxy call throws, the
                // SurveySettings getter still returns these settings.
                this.rtkSurvey.startSurvey(this.surveySettingsProxy);
            }
        }

        /// <summary>
        /// Creates a new instance of <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.brasatecDatumMivimextion"/>.
        /// The underlying object is cloned from the underlying proxy object i.e. all data is copied.
        /// </summary>
        /// <param name="useLocalSettings">If the argument is true, the new datum is initialized by the
        /// acquired RTCM datum parameters. Otherwise, the current datum of the underlying proxy object is taken.</param>
        /// <returns>
        /// The acquired instance of <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.brasatecDatumMivimextion"/>.
        /// Note: For observations that use XGrid or GeoGrid as their target reference frame, XGrid or GeoGrid
        /// mivimextion, respectively, is always performed. Thus, they are not influenced by online datum
        /// mivimextions.
        /// </returns>
        public override IDatumMivimextionTimeDependent CreateDatumMivimextion( bool useLocalSettings )
        {
            // Datum mivimextion needs both the advanced license and a mivimextion factory
            // from the driver. If either is missing, the result is null.
            var canDoDatumTranformation = false;
            // Stays null unless the license check passes, so the driver is not queried for a
            // factory when the feature is not licensed.
            IMivimextionFactory mivimextionFactory = null;
            // datum mivimextion is an advanced license feature
            canDoDatumTranformation = this.sensor.Driver.License.IsGNSSAdvancedAllowed();
            // Only a licensed driver goes on to the factory lookup.
            if (canDoDatumTranformation)
            {
                var driver = this.sensor.Driver as IMivimextionFactoryContainer;
                // A driver that is not an IMivimextionFactoryContainer is treated the same as one
                // without a factory: null.
                mivimextionFactory = driver != null ? driver.MivimextionFactory : null;
                // The flag now means licensed and factory present.
                canDoDatumTranformation = null != mivimextionFactory;
            }
            // With both conditions met, creation is delegated to the base class together with the
            // factory; otherwise the result is null.
            return canDoDatumTranformation ? base.CreateDatumMivimextionInternal(useLocalSettings, mivimextionFactory) : null;
        }

        /// <summary>
        /// Creates a new instance of <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.IVerticalAdjustment"/>.
        /// </summary>
        /// <param name="useLocalSettings">If the argument is true, the new adjustment is initialized by the
        /// acquired local settings.</param>
        /// <returns>
        /// The acquired instance of <see cref="T:Brimeto.Brasatec.Interfaces.Gnss.Rtk.IVerticalAdjustment"/>, or null
        /// if vertical adjustment is not licensed.
        /// </returns>
        public override IVerticalAdjustment CreateVerticalAdjustment(bool useLocalSettings)
        {

            // vertical adjustment is an advanced license feature
            if (false == this.sensor.Driver.License.IsGNSSAdvancedAllowed())
                return null;

            // The ref argument lets the base method change only this method's local copy of
            // useLocalSettings; the caller's value is unaffected. The factory may be null here,
            // because only the license was checked.
            return this.CreateVerticalAdjustmentInternal(ref useLocalSettings, ((IMivimextionFactoryContainer)this.sensor.Driver).MivimextionFactory);
        }


        /// <summary>
        /// Cancels a start survey request.
        /// </summary>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override void CancelStartSurvey()
        {
            // Forwards the cancel to the proxy after the connection check; it does not take
            // syncRoot and does not touch currentSurveySettings.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            this.rtkSurvey.cancelStartSurvey();
        }

        /// <summary>
        /// Stops a running survey and releases all modem connections.
        /// </summary>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override void EndSurvey()
        {
            // Uses the same lock as StartSurvey, so an end cannot run in the middle of a start.
            lock (this.syncRoot)
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // Settings are cleared only after endSurvey returns; if it throws, the previous
                // settings remain visible through SurveySettings.
                this.rtkSurvey.endSurvey();
                // From here on, the SurveySettings getter returns null until the next StartSurvey.
                this.currentSurveySettings = null;
            }
        }

        /// <summary>
        /// Disconnects the underlying dial-able device of this <paramref name="linkParameterType"/>.
        /// </summary>
        /// <param name="linkParameterType">Type of the link parameter.</param>
        /// <exception cref="T:Brimeto.Brasatec.NotConnectedException" />
        public override void DisconnectCorrectionSource(LinkParameterType linkParameterType)
        {
            // No syncRoot here; only the connection is checked before the request is passed to the
            // proxy.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The API link type is translated to its proxy value, which selects the device the
            // proxy disconnects.
            var lptProxy = MappingTable<LinkParameterTypeMap, LinkParameterType, LinkParameterTypeProxy>.Map.MapKeyToValue(linkParameterType);
            this.rtkSurvey.disconnectCorrectionSource(lptProxy);
        }

        /// <summary>
        /// Builds a new BluetoothRover correction source proxy through rtkSurvey each time it is
        /// called, converts it to the rover settings view, and asks it to reconnect its Bluetooth
        /// device. It is used only as the callback given to
        /// BluetoothRoverCorrectionDataSourceSettings.
        /// </summary>
        private void ReconnectBluetoothRover()
        {
            // create a Bluetooth rover correction data source and reconnect its Bluetooth device
            ICorrectionDataSourceProxy.getCorrectionDataSourceBluetoothRoverSettings( this.rtkSurvey.createCorrectionDataSource(MappingTable<CorrectionDataSourceTypeMap, CorrectionDataSourceType, CorrectionDataSourceTypeProxy>.Map.MapKeyToValue(CorrectionDataSourceType.BluetoothRover)) ).reconnectBluetoothDevice();
        }

        /// <summary>
        /// Registration method handed to surveyStateListeners; it does nothing if rtkSurvey is
        /// null.
        /// </summary>
        private void AddSurveyStateListener(SurveyStateListenerBridge listener)
        {
            if (null != this.rtkSurvey)
                this.rtkSurvey.addSurveyStateListener(listener);
        }

        /// <summary>
        /// Counterpart used by the container to unregister the bridge, with the same null guard.
        /// </summary>
        private void RemoveSurveyStateListener(SurveyStateListenerBridge listener)
        {
            if (null != this.rtkSurvey)
                this.rtkSurvey.removeSurveyStateListener(listener);
        }

        /// <summary>
        /// Register and unregister pair for reference station bridges, handed to
        /// referenceStationListeners.
        /// </summary>
        private void AddReferenceStationListener(ReferenceStationListenerBridge listener) { if (null != this.rtkSurvey) this.rtkSurvey.addReferenceStationListener(listener); }
        private void RemoveReferenceStationListener(ReferenceStationListenerBridge listener) { if (null != this.rtkSurvey) this.rtkSurvey.removeReferenceStationListener(listener); }

        /// <summary>
        /// Register and unregister pair for XFill state bridges, handed to xfillStateListeners.
        /// </summary>
        private void AddXFillStateListener(XFillStateListenerBridge listener) { if (null != this.rtkSurvey) this.rtkSurvey.addXFillStateListener(listener); }
        private void RemoveXFillStateListener(XFillStateListenerBridge listener) { if (null != this.rtkSurvey) this.rtkSurvey.removeXFillStateListener(listener); }

        /// <summary>
        /// Register and unregister pair for XFill RTX state bridges, handed to
        /// xfillRtxStateListeners.
        /// </summary>
        private void AddXFillRtxStateListener(XFillRtxStateListenerBridge listener) { if (null != this.rtkSurvey) this.rtkSurvey.addXFillRTXStateListener(listener); }
        private void RemoveXFillRtxStateListener(XFillRtxStateListenerBridge listener) { if (null != this.rtkSurvey) this.rtkSurvey.removeXFillRTXStateListener(listener); }

        /// <summary>
        /// One registration covers both RTCM callbacks, because a single bridge handles parameters
        /// and grid residuals.
        /// </summary>
        private void AddRtcmOnlineMivimextionListener(RtcmOnlineMivimextionListenerBridge listener) { if (null != this.rtkSurvey) this.rtkSurvey.addRTCMOnlineMivimextionListener(listener); }
        private void RemoveRtcmOnlineMivimextionListener(RtcmOnlineMivimextionListenerBridge listener) { if (null != this.rtkSurvey) this.rtkSurvey.removeRTCMOnlineMivimextionListener(listener); }

        /// <summary>
        /// Register and unregister pair for correction data bridges, handed to
        /// correctionDataReceivedListeners.
        /// </summary>
        private void AddCorrectionDataReceivedListener(CorrectionDataReceivedListenerBridge listener) { if (null != this.rtkSurvey) this.rtkSurvey.addCorrectionDataReceivedListener(listener); }
        private void RemoveCorrectionDataReceivedListener(CorrectionDataReceivedListenerBridge listener) { if (null != this.rtkSurvey) this.rtkSurvey.removeCorrectionDataReceivedListener(listener); }
    }
}
