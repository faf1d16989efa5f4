namespace App.Gnss
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The native entry points of the GNSS wrapper module (Brimeto.Brasatec.CSWrapped.GNSS), one
    /// per function the wrapper classes call; the exception and string callbacks are in the other
    /// part of this class.
    /// </summary>
    internal partial class NativeBindings
    {
        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_@and")]
        public static extern IntPtr @and(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aba")]
        public static extern IntPtr new_SurveyLogConfigurationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_abb")]
        public static extern IntPtr SurveyLogConfigurationProxy_getAntennaHeightConfiguration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_abc")]
        public static extern void SurveyLogConfigurationProxy_setAntennaHeightConfiguration(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_abd")]
        public static extern void delete_SurveyLogConfigurationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_AdvancedBaseData_getAntennaId")]
        public static extern int AdvancedBaseData_getAntennaId(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_AdvancedBaseData_getCode")]
        public static extern string AdvancedBaseData_getCode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahh")]
        public static extern void delete_IScheduledStaticSingleSurveyLogSessionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahi")]
        public static extern void delete_IBrasatecDataLogSurveyProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahj")]
        public static extern int IBrasatecDataLogSurveyProxy_getCurrentSurveyMotionState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahk")]
        public static extern IntPtr IBrasatecDataLogSurveyProxy_getRunningSurveyLogSession(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahl")]
        public static extern IntPtr IBrasatecDataLogSurveyProxy_getCurrentLogSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahm")]
        public static extern double IBrasatecDataLogSurveyProxy_getLogInterval(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahn")]
        public static extern bool IBrasatecDataLogSurveyProxy_isLoggingActive(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aho")]
        public static extern IntPtr IBrasatecDataLogSurveyProxy_startSurvey(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahp")]
        public static extern void IBrasatecDataLogSurveyProxy_endSurvey(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahq")]
        public static extern IntPtr IBrasatecDataLogSurveyProxy_listSupportedSessionTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahr")]
        public static extern bool IBrasatecDataLogSurveyProxy_isSupported__SWIG_0(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahs")]
        public static extern IntPtr IBrasatecDataLogSurveyProxy_listSupportedSurveyLogParameters(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aht")]
        public static extern bool IBrasatecDataLogSurveyProxy_isSupported__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahu")]
        public static extern IntPtr IBrasatecDataLogSurveyProxy_createLogParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ahv")]
        public static extern IntPtr IBrasatecDataLogSurveyProxy_getBrasatecDataLogSurvey(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aji")]
        public static extern void delete_ISatelliteProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajj")]
        public static extern double ISatelliteProxy_getAzimuth(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajk")]
        public static extern double ISatelliteProxy_getElevation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajl")]
        public static extern bool ISatelliteProxy_getEnabled(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajm")]
        public static extern int ISatelliteProxy_getNumber(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajn")]
        public static extern int ISatelliteProxy_getSatelliteType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajo")]
        public static extern bool ISatelliteProxy_getUsed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajp")]
        public static extern double ISatelliteProxy_getSNR1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajq")]
        public static extern double ISatelliteProxy_getSNR2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajr")]
        public static extern char ISatelliteProxy_getSatelliteTypeChar(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajs")]
        public static extern double ISatelliteProxy_getSNR2C(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ajt")]
        public static extern double ISatelliteProxy_getSNR5(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aju")]
        public static extern IntPtr ISatelliteProxy_clone(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aka")]
        public static extern IntPtr new_SatelliteUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_akb")]
        public static extern void delete_SatelliteUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_akc")]
        public static extern IntPtr SatelliteUpdateProxy_getSatelliteContainer(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_akd")]
        public static extern void delete_ISatelliteUpdateListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ake")]
        public static extern void ISatelliteUpdateListenerProxy_onSatelliteUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_akf")]
        public static extern IntPtr new_ISatelliteUpdateListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_akg")]
        public static extern void ISatelliteUpdateListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ISatelliteUpdateListenerProxy.SwigDelegateISatelliteUpdateListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_al")]
        public static extern void delete_IBrasatecAntennaProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_am")]
        public static extern IntPtr IBrasatecAntennaProxy_listSupportedAntennaTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_amz")]
        public static extern IntPtr new_SessionListContainerProxy__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_an")]
        public static extern bool IBrasatecAntennaProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ana")]
        public static extern IntPtr new_SessionListContainerProxy__SWIG_1();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anb")]
        public static extern void delete_SessionListContainerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anc")]
        public static extern IntPtr SessionListContainerProxy_getSessionInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ane")]
        public static extern void SessionListContainerProxy_clearList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anf")]
        public static extern void SessionListContainerProxy_addLogInfo(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ank")]
        public static extern void delete_IRadioConfigurationGnssProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anl")]
        public static extern int IRadioConfigurationGnssProxy_getRadioProtocol(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anm")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getAirLinkSpeed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ann")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getForwardErrorCorrection(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ano")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getOutputPower(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anp")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getSatel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anq")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getScrambler(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anr")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getSensitivity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ans")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getTransparent(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ant")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getTransparentFST(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_AntennaHeightConfiguration_getAntennaHeight")]
        public static extern double AntennaHeightConfiguration_getAntennaHeight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_AntennaHeightConfiguration_getMeasurementMethod")]
        public static extern int AntennaHeightConfiguration_getMeasurementMethod(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_AntennaHeightConfiguration_setAntennaHeight")]
        public static extern void AntennaHeightConfiguration_setAntennaHeight(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_AntennaHeightConfiguration_setMeasurementMethod")]
        public static extern void AntennaHeightConfiguration_setMeasurementMethod(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_AntennaTypeVector_getitem")]
        public static extern int AntennaTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_AntennaTypeVector_size")]
        public static extern uint AntennaTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anu")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getTrimMark2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anv")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getTrimMark3(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anw")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getTrimTalk450s(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anx")]
        public static extern IntPtr IRadioConfigurationGnssProxy_getTT450s_hw(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_any")]
        public static extern void delete_IRadioConfigurationAirLinkSpeedProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_anz")]
        public static extern IntPtr IRadioConfigurationAirLinkSpeedProxy_listSupportedSpeedRates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ao")]
        public static extern IntPtr IBrasatecAntennaProxy_getAntenna(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aoa")]
        public static extern bool IRadioConfigurationAirLinkSpeedProxy_isSpeedRateSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aob")]
        public static extern int IRadioConfigurationAirLinkSpeedProxy_getSpeed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aoc")]
        public static extern void IRadioConfigurationAirLinkSpeedProxy_setSpeed(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aos")]
        public static extern void delete_IRadioConfigurationForwardErrorCorrectionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aot")]
        public static extern bool IRadioConfigurationForwardErrorCorrectionProxy_getErrorCorrectionOn(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aou")]
        public static extern void IRadioConfigurationForwardErrorCorrectionProxy_setErrorCorrectionOn(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ap")]
        public static extern void IBrasatecAntennaProxy_setAntenna(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aq")]
        public static extern IntPtr IBrasatecAntennaProxy_getBrasatecAntenna(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ast")]
        public static extern uint IRadioChannelVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_asu")]
        public static extern IntPtr IRadioChannelVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_asv")]
        public static extern IntPtr new_IRadioChannelVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_asw")]
        public static extern void delete_IRadioChannelVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_atr")]
        public static extern uint StringVectorGNSS_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ats")]
        public static extern string StringVectorGNSS_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_att")]
        public static extern IntPtr new_StringVectorGNSS();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_atu")]
        public static extern void delete_StringVectorGNSS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_atz")]
        public static extern uint SatelliteTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aua")]
        public static extern int SatelliteTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aub")]
        public static extern IntPtr new_SatelliteTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_auc")]
        public static extern void delete_SatelliteTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aud")]
        public static extern uint ISatelliteVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aue")]
        public static extern IntPtr ISatelliteVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_auf")]
        public static extern IntPtr new_ISatelliteVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_aug")]
        public static extern void delete_ISatelliteVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_awm")]
        public static extern IntPtr IBrasatecAntennaProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_awx")]
        public static extern IntPtr ISatellitesObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_awy")]
        public static extern IntPtr ISolutionTypeObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_bav")]
        public static extern IntPtr IScheduledStaticSingleSurveyLogSessionProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_baw")]
        public static extern IntPtr IBrasatecDataLogSurveyProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_bbh")]
        public static extern IntPtr IRadioConfigurationAirLinkSpeedProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_bbp")]
        public static extern IntPtr IRadioConfigurationForwardErrorCorrectionProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_BluetoothDevice_clone")]
        public static extern IntPtr BluetoothDevice_clone(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_BluetoothDevice_getAddress")]
        public static extern string BluetoothDevice_getAddress(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_BluetoothDevice_getName")]
        public static extern string BluetoothDevice_getName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_BluetoothDeviceListContainer_addBluetoothDevice")]
        public static extern void BluetoothDeviceListContainer_addBluetoothDevice(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_BluetoothDeviceListContainer_clearBluetoothDeviceList")]
        public static extern void BluetoothDeviceListContainer_clearBluetoothDeviceList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_BluetoothDeviceListContainer_getList")]
        public static extern IntPtr BluetoothDeviceListContainer_getList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_BluetoothDeviceVector_getitem")]
        public static extern IntPtr BluetoothDeviceVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_BluetoothDeviceVector_size")]
        public static extern uint BluetoothDeviceVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_brasatecElectronicBubbleFactory_dynamic_cast")]
        public static extern IntPtr brasatecElectronicBubbleFactory_dynamic_cast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_brasatecInertialNavigationFactory_dynamic_cast")]
        public static extern IntPtr brasatecInertialNavigationFactory_dynamic_cast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_brasatecNmeaOutputFactory_dynamic_cast")]
        public static extern IntPtr brasatecNmeaOutputFactory_dynamic_cast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CalibrationAgeInformation_getCalibrationAgeLimit")]
        public static extern int CalibrationAgeInformation_getCalibrationAgeLimit(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CalibrationAgeInformation_getLastCalibration")]
        public static extern long CalibrationAgeInformation_getLastCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CoordinatesProxy_getHeight")]
        public static extern double CoordinatesProxy_getHeight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CoordinatesProxy_getLatitude")]
        public static extern double CoordinatesProxy_getLatitude(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CoordinatesProxy_getLongitude")]
        public static extern double CoordinatesProxy_getLongitude(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CorrectionDataFormatVector_Add")]
        public static extern void CorrectionDataFormatVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CorrectionDataFormatVector_Clear")]
        public static extern void CorrectionDataFormatVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CorrectionDataFormatVector_getitem")]
        public static extern int CorrectionDataFormatVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CorrectionDataFormatVector_size")]
        public static extern uint CorrectionDataFormatVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CorrectionDataReceivedUpdateProxy_getReceivedBytes")]
        public static extern uint CorrectionDataReceivedUpdateProxy_getReceivedBytes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CorrectionDataSourceTypeVector_Add")]
        public static extern void CorrectionDataSourceTypeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CorrectionDataSourceTypeVector_Clear")]
        public static extern void CorrectionDataSourceTypeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CorrectionDataSourceTypeVector_getitem")]
        public static extern int CorrectionDataSourceTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_CorrectionDataSourceTypeVector_size")]
        public static extern uint CorrectionDataSourceTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_DatumRtcmGridResidualsUpdateProxy_getDatumRTCMGridResiduals")]
        public static extern IntPtr DatumRtcmGridResidualsUpdateProxy_getDatumRTCMGridResiduals(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_DatumRtcmParametersUpdateProxy_getDatumRTCMParameters")]
        public static extern IntPtr DatumRtcmParametersUpdateProxy_getDatumRTCMParameters(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_db")]
        public static extern void delete_ISatellitesObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_dc")]
        public static extern int ISatellitesObservationProxy_getNumberOfSatellites(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_dd")]
        public static extern void delete_ISolutionTypeObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_de")]
        public static extern int ISolutionTypeObservationProxy_getSolutionType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_AdvancedBaseData")]
        public static extern void delete_AdvancedBaseData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_AntennaHeightConfiguration")]
        public static extern void delete_AntennaHeightConfiguration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_AntennaTypeVector")]
        public static extern void delete_AntennaTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_BluetoothDevice")]
        public static extern void delete_BluetoothDevice(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_BluetoothDeviceListContainer")]
        public static extern void delete_BluetoothDeviceListContainer(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_BluetoothDeviceVector")]
        public static extern void delete_BluetoothDeviceVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_CalibrationAgeInformation")]
        public static extern void delete_CalibrationAgeInformation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_CoordinatesProxy")]
        public static extern void delete_CoordinatesProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_CorrectionDataFormatVector")]
        public static extern void delete_CorrectionDataFormatVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_CorrectionDataReceivedUpdateProxy")]
        public static extern void delete_CorrectionDataReceivedUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_CorrectionDataSourceTypeVector")]
        public static extern void delete_CorrectionDataSourceTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_DatumRtcmGridResidualsUpdateProxy")]
        public static extern void delete_DatumRtcmGridResidualsUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_DatumRtcmParametersUpdateProxy")]
        public static extern void delete_DatumRtcmParametersUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_DeleteFilesProgressProxy")]
        public static extern void delete_DeleteFilesProgressProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_DialInStatusUpdateProxy")]
        public static extern void delete_DialInStatusUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_DoubleVectorGNSS")]
        public static extern void delete_DoubleVectorGNSS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ElectronicBubbleStateUpdateProxy")]
        public static extern void delete_ElectronicBubbleStateUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_FileImportProgressProxy")]
        public static extern void delete_FileImportProgressProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_GNSSObservationContainerProxy")]
        public static extern void delete_GNSSObservationContainerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IAntennaExternalProxy")]
        public static extern void delete_IAntennaExternalProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IAntennaInternalProxy")]
        public static extern void delete_IAntennaInternalProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IAntennaProxy")]
        public static extern void delete_IAntennaProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IAvailableMemoryProxy")]
        public static extern void delete_IAvailableMemoryProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBiasCalibrationProxy")]
        public static extern void delete_IBiasCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBooleanSensorProperty")]
        public static extern void delete_IBooleanSensorProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecElectronicBubbleProxy")]
        public static extern void delete_IBrasatecElectronicBubbleProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecInertialNavigationProxy")]
        public static extern void delete_IBrasatecInertialNavigationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecNmeaOutputProxy")]
        public static extern void delete_IBrasatecNmeaOutputProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecOptionCodeProxy")]
        public static extern void delete_IBrasatecOptionCodeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecPositioningProxy")]
        public static extern void delete_IBrasatecPositioningProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecRadioConfigurationGnssProxy")]
        public static extern void delete_IBrasatecRadioConfigurationGnssProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecReceiverFilesProxy")]
        public static extern void delete_IBrasatecReceiverFilesProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecRTKInitializationProxy")]
        public static extern void delete_IBrasatecRTKInitializationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecRTKSurveyProxy")]
        public static extern void delete_IBrasatecRTKSurveyProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecRTXQuickStartProxy")]
        public static extern void delete_IBrasatecRTXQuickStartProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecSatellites")]
        public static extern void delete_IBrasatecSatellites(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecSessionInfo")]
        public static extern void delete_IBrasatecSessionInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IBrasatecTiltedMeasurement")]
        public static extern void delete_IBrasatecTiltedMeasurement(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICoordinateObservationProxy")]
        public static extern void delete_ICoordinateObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionAgeObservationProxy")]
        public static extern void delete_ICorrectionAgeObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataReceivedListenerProxy")]
        public static extern void delete_ICorrectionDataReceivedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceAdvancedProxy")]
        public static extern void delete_ICorrectionDataSourceAdvancedProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceBaseSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceBaseSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceBluetoothBaseSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceBluetoothBaseSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceBluetoothRoverSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceBluetoothRoverSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceBluetoothSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceBluetoothSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceBrimetoHubSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceBrimetoHubSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceDirectIPBaseSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceDirectIPBaseSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceDirectIPSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceDirectIPSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceExternalCorrectionDataSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceExternalCorrectionDataSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceGSMBaseSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceGSMBaseSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceGSMExternalSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceGSMExternalSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceGSMInternalSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceGSMInternalSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceNTRIPSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceNTRIPSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourcePPPServiceSettingsProxy")]
        public static extern void delete_ICorrectionDataSourcePPPServiceSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceProxy")]
        public static extern void delete_ICorrectionDataSourceProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceRadioBaseSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceRadioBaseSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceRadioRoverSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceRadioRoverSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceRadioSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceRadioSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceRTXViaIpSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceRTXViaIpSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceRTXViaSatelliteSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceRTXViaSatelliteSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ICorrectionDataSourceTCPSettingsProxy")]
        public static extern void delete_ICorrectionDataSourceTCPSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IDatumRtcmGridResidualsProxy")]
        public static extern void delete_IDatumRtcmGridResidualsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IDatumRtcmParametersProxy")]
        public static extern void delete_IDatumRtcmParametersProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IDeleteFilesProgressListenerProxy")]
        public static extern void delete_IDeleteFilesProgressListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IDialInStatusListenerProxy")]
        public static extern void delete_IDialInStatusListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IDilutionOfPrecisionObservationProxy")]
        public static extern void delete_IDilutionOfPrecisionObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IElectronicBubbleStateListenerProxy")]
        public static extern void delete_IElectronicBubbleStateListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IEpochObservationProxy")]
        public static extern void delete_IEpochObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IExtendedDilutionOfPrecisionObservationProxy")]
        public static extern void delete_IExtendedDilutionOfPrecisionObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IFastStaticSurveyLogSessionProxy")]
        public static extern void delete_IFastStaticSurveyLogSessionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IFileImportProgressListenerProxy")]
        public static extern void delete_IFileImportProgressListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IGeoidUndulationObservationProxy")]
        public static extern void delete_IGeoidUndulationObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IGNSSObservationProxy")]
        public static extern void delete_IGNSSObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IGNSSObservationVector")]
        public static extern void delete_IGNSSObservationVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IGNSSTiltObservationProxy")]
        public static extern void delete_IGNSSTiltObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IGPSTimeObservationProxy")]
        public static extern void delete_IGPSTimeObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IGroundCoordinateObservationProxy")]
        public static extern void delete_IGroundCoordinateObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IGroundPrecisionObservationProxy")]
        public static extern void delete_IGroundPrecisionObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IIMUAlignmentStatusObservationProxy")]
        public static extern void delete_IIMUAlignmentStatusObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IInertialNavigationImuDataListenerProxy")]
        public static extern void delete_IInertialNavigationImuDataListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IInertialNavigationImuStateListenerProxy")]
        public static extern void delete_IInertialNavigationImuStateListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IIntegerSensorProperty")]
        public static extern void delete_IIntegerSensorProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IIsCatalystReceiverPropertyProxy")]
        public static extern void delete_IIsCatalystReceiverPropertyProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkErrorListenerProxy")]
        public static extern void delete_ILinkErrorListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterBluetoothModemSettingsProxy")]
        public static extern void delete_ILinkParameterBluetoothModemSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterControllerInternetSettingsProxy")]
        public static extern void delete_ILinkParameterControllerInternetSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterExternalCorrectionDataSettingsProxy")]
        public static extern void delete_ILinkParameterExternalCorrectionDataSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterExternalRadioSettingsProxy")]
        public static extern void delete_ILinkParameterExternalRadioSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterInternalBluetoothSettingsProxy")]
        public static extern void delete_ILinkParameterInternalBluetoothSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterInternalInternetSettingsProxy")]
        public static extern void delete_ILinkParameterInternalInternetSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterInternalModemSettingsProxy")]
        public static extern void delete_ILinkParameterInternalModemSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterInternalRadioSettingsProxy")]
        public static extern void delete_ILinkParameterInternalRadioSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterProxy")]
        public static extern void delete_ILinkParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterRadioSettingsProxy")]
        public static extern void delete_ILinkParameterRadioSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterRTXSatelliteSettingsProxy")]
        public static extern void delete_ILinkParameterRTXSatelliteSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILinkParameterSatelliteSettingsProxy")]
        public static extern void delete_ILinkParameterSatelliteSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogAchievedBaselineLengthProxy")]
        public static extern void delete_ILogAchievedBaselineLengthProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogAntennaHeightParameterProxy")]
        public static extern void delete_ILogAntennaHeightParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogAntennaHeightProxy")]
        public static extern void delete_ILogAntennaHeightProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogAntennaProxy")]
        public static extern void delete_ILogAntennaProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogDiagnosticParameterProxy")]
        public static extern void delete_ILogDiagnosticParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogDurationParameterProxy")]
        public static extern void delete_ILogDurationParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogElevationMaskProxy")]
        public static extern void delete_ILogElevationMaskProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogFastStaticTimeParameterProxy")]
        public static extern void delete_ILogFastStaticTimeParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogFileInfoProxy")]
        public static extern void delete_ILogFileInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogFileParameterProxy")]
        public static extern void delete_ILogFileParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogInfoListenerProxy")]
        public static extern void delete_ILogInfoListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogInfoProxy")]
        public static extern void delete_ILogInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogIntervalParameterProxy")]
        public static extern void delete_ILogIntervalParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogIntervalProxy")]
        public static extern void delete_ILogIntervalProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogParameterProxy")]
        public static extern void delete_ILogParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogPointCodeParameterProxy")]
        public static extern void delete_ILogPointCodeParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogPointNameParameterProxy")]
        public static extern void delete_ILogPointNameParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogPointNameProxy")]
        public static extern void delete_ILogPointNameProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogPostProcessingAssessmentParameterProxy")]
        public static extern void delete_ILogPostProcessingAssessmentParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogPostProcessingAssessmentProxy")]
        public static extern void delete_ILogPostProcessingAssessmentProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogSessionNameProxy")]
        public static extern void delete_ILogSessionNameProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogSessionStateProxy")]
        public static extern void delete_ILogSessionStateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogStartTimeParameterProxy")]
        public static extern void delete_ILogStartTimeParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogStartTimeProxy")]
        public static extern void delete_ILogStartTimeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogStateProxy")]
        public static extern void delete_ILogStateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogStaticEpochsProxy")]
        public static extern void delete_ILogStaticEpochsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogSurveyModeProxy")]
        public static extern void delete_ILogSurveyModeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogSurveyMotionStateProxy")]
        public static extern void delete_ILogSurveyMotionStateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogSurveyTypeProxy")]
        public static extern void delete_ILogSurveyTypeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogTimeFastStaticProxy")]
        public static extern void delete_ILogTimeFastStaticProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogTimeProxy")]
        public static extern void delete_ILogTimeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILogTimeToGoProxy")]
        public static extern void delete_ILogTimeToGoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ILongSensorPropertyGNSS")]
        public static extern void delete_ILongSensorPropertyGNSS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IMagneticDisturbanceObservationProxy")]
        public static extern void delete_IMagneticDisturbanceObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IMechanicalMisalignmentCalibrationProxy")]
        public static extern void delete_IMechanicalMisalignmentCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IMechanicalMisalignmentCalibrationResetProxy")]
        public static extern void delete_IMechanicalMisalignmentCalibrationResetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IMotionStateObservationProxy")]
        public static extern void delete_IMotionStateObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IMountPointRequestCallbackProxy")]
        public static extern void delete_IMountPointRequestCallbackProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_InertialNavigationImuDataProxy")]
        public static extern void delete_InertialNavigationImuDataProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_InertialNavigationImuDataUpdateProxy")]
        public static extern void delete_InertialNavigationImuDataUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_InertialNavigationImuStateUpdateProxy")]
        public static extern void delete_InertialNavigationImuStateUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_InertialNavigationModeVector")]
        public static extern void delete_InertialNavigationModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_INmeaBluetoothOutputSettingsProxy")]
        public static extern void delete_INmeaBluetoothOutputSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_INmeaOutputListenerProxy")]
        public static extern void delete_INmeaOutputListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_INmeaOutputSettingsProxy")]
        public static extern void delete_INmeaOutputSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_INmeaSerialOutputSettingsProxy")]
        public static extern void delete_INmeaSerialOutputSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IntVectorGNSS")]
        public static extern void delete_IntVectorGNSS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_INumberOfChannelsPropertyProxy")]
        public static extern void delete_INumberOfChannelsPropertyProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IPositioningParameter")]
        public static extern void delete_IPositioningParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IPositioningParameterMotionState")]
        public static extern void delete_IPositioningParameterMotionState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IPositioningParameterRate")]
        public static extern void delete_IPositioningParameterRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IPositioningParameterVector")]
        public static extern void delete_IPositioningParameterVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IPositionListenerProxy")]
        public static extern void delete_IPositionListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IPositionSigmaObservationProxy")]
        public static extern void delete_IPositionSigmaObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IPrecisionObservationProxy")]
        public static extern void delete_IPrecisionObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioChannelProxy")]
        public static extern void delete_IRadioChannelProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationBrimeto")]
        public static extern void delete_IRadioConfigurationBrimeto(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationOutputPower")]
        public static extern void delete_IRadioConfigurationOutputPower(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationPacificCrest")]
        public static extern void delete_IRadioConfigurationPacificCrest(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationSatel")]
        public static extern void delete_IRadioConfigurationSatel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationScrambler")]
        public static extern void delete_IRadioConfigurationScrambler(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationSensitivity")]
        public static extern void delete_IRadioConfigurationSensitivity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationTransparent")]
        public static extern void delete_IRadioConfigurationTransparent(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationTransparentFST")]
        public static extern void delete_IRadioConfigurationTransparentFST(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationTrimMark2Proxy")]
        public static extern void delete_IRadioConfigurationTrimMark2Proxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationTrimMark3Proxy")]
        public static extern void delete_IRadioConfigurationTrimMark3Proxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationTrimTalk450SProxy")]
        public static extern void delete_IRadioConfigurationTrimTalk450SProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRadioConfigurationTT450S_HWProxy")]
        public static extern void delete_IRadioConfigurationTT450S_HWProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRatioAtInitializationObservationProxy")]
        public static extern void delete_IRatioAtInitializationObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IReceiverIdPropertyProxy")]
        public static extern void delete_IReceiverIdPropertyProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IReferenceStationListenerProxy")]
        public static extern void delete_IReferenceStationListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IReferenceSystemObservationProxy")]
        public static extern void delete_IReferenceSystemObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IReferenceSystemProxy")]
        public static extern void delete_IReferenceSystemProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRMSObservationProxy")]
        public static extern void delete_IRMSObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRTKFeature")]
        public static extern void delete_IRTKFeature(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRTKFeaturePPP")]
        public static extern void delete_IRTKFeaturePPP(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRTKFeatureUserIdentification")]
        public static extern void delete_IRTKFeatureUserIdentification(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRTKFeatureVector")]
        public static extern void delete_IRTKFeatureVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRTKFeatureXFill")]
        public static extern void delete_IRTKFeatureXFill(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRTKProgressObservation")]
        public static extern void delete_IRTKProgressObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRTKStatusObservation")]
        public static extern void delete_IRTKStatusObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRTXInitializationStateListenerProxy")]
        public static extern void delete_IRTXInitializationStateListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRTXPositionTypeObservationProxy")]
        public static extern void delete_IRTXPositionTypeObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IRTXVelocityObservationProxy")]
        public static extern void delete_IRTXVelocityObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterMinElevationProxy")]
        public static extern void delete_ISatelliteMaskParameterMinElevationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterProxy")]
        public static extern void delete_ISatelliteMaskParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterTrackBeiDouProxy")]
        public static extern void delete_ISatelliteMaskParameterTrackBeiDouProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterTrackGalileoProxy")]
        public static extern void delete_ISatelliteMaskParameterTrackGalileoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterTrackGLONASSProxy")]
        public static extern void delete_ISatelliteMaskParameterTrackGLONASSProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterTrackGPSProxy")]
        public static extern void delete_ISatelliteMaskParameterTrackGPSProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterTrackIRNSSProxy")]
        public static extern void delete_ISatelliteMaskParameterTrackIRNSSProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterTrackL2CProxy")]
        public static extern void delete_ISatelliteMaskParameterTrackL2CProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterTrackL5Proxy")]
        public static extern void delete_ISatelliteMaskParameterTrackL5Proxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterTrackQZSSProxy")]
        public static extern void delete_ISatelliteMaskParameterTrackQZSSProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterTrackSBASProxy")]
        public static extern void delete_ISatelliteMaskParameterTrackSBASProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISatelliteMaskParameterVector")]
        public static extern void delete_ISatelliteMaskParameterVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IStaticSingleSurveyLogSession")]
        public static extern void delete_IStaticSingleSurveyLogSession(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISurveyLogSessionProxy")]
        public static extern void delete_ISurveyLogSessionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ISurveyStateListenerProxy")]
        public static extern void delete_ISurveyStateListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ITiltPrecisionObservationProxy")]
        public static extern void delete_ITiltPrecisionObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ITiltValuesListenerProxy")]
        public static extern void delete_ITiltValuesListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IVCVObservationProxy")]
        public static extern void delete_IVCVObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IVelocityObservationProxy")]
        public static extern void delete_IVelocityObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IXFillRTXStateListenerProxy")]
        public static extern void delete_IXFillRTXStateListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_IXFillStateListenerProxy")]
        public static extern void delete_IXFillStateListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_LinkParameterTypeVector")]
        public static extern void delete_LinkParameterTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_LogInfoContainerProxy")]
        public static extern void delete_LogInfoContainerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_LogInfoContainerVector")]
        public static extern void delete_LogInfoContainerVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_LogInfoUpdateProxy")]
        public static extern void delete_LogInfoUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_LogInfoVector")]
        public static extern void delete_LogInfoVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_LogParameterTypeVector")]
        public static extern void delete_LogParameterTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_LogSettingsProxy")]
        public static extern void delete_LogSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_MeasurementMethodVector")]
        public static extern void delete_MeasurementMethodVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_MotionStateVector")]
        public static extern void delete_MotionStateVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_MountPointListProxy")]
        public static extern void delete_MountPointListProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_NmeaDevicePortVector")]
        public static extern void delete_NmeaDevicePortVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_NmeaOutputProxy")]
        public static extern void delete_NmeaOutputProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_PositioningObservationUpdateProxy")]
        public static extern void delete_PositioningObservationUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_PositioningParameterTypeVector")]
        public static extern void delete_PositioningParameterTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_PositioningRateVector")]
        public static extern void delete_PositioningRateVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_PositioningSettingsProxy")]
        public static extern void delete_PositioningSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_PostProcessingBaseInfoProxy")]
        public static extern void delete_PostProcessingBaseInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_RadioProtocolTypeVector")]
        public static extern void delete_RadioProtocolTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_RadioSensitivityModeVector")]
        public static extern void delete_RadioSensitivityModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ReceiverFileInfoProxy")]
        public static extern void delete_ReceiverFileInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ReceiverFileInfoVector")]
        public static extern void delete_ReceiverFileInfoVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ReceiverFileListContainerProxy")]
        public static extern void delete_ReceiverFileListContainerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ReferenceStationProxy")]
        public static extern void delete_ReferenceStationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_ReferenceStationUpdateProxy")]
        public static extern void delete_ReferenceStationUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_RTKConnectionStatusUpdateProxy")]
        public static extern void delete_RTKConnectionStatusUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_RTKFeatureTypeVector")]
        public static extern void delete_RTKFeatureTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_RTXDataStreamVector")]
        public static extern void delete_RTXDataStreamVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_RTXInitializationStateUpdateProxy")]
        public static extern void delete_RTXInitializationStateUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_SatelliteContainerProxy")]
        public static extern void delete_SatelliteContainerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_SatelliteMaskParameterTypeVector")]
        public static extern void delete_SatelliteMaskParameterTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_SatelliteMaskProxy")]
        public static extern void delete_SatelliteMaskProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_SurveyLogSessionTypeVector")]
        public static extern void delete_SurveyLogSessionTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_SurveySettingsProxy")]
        public static extern void delete_SurveySettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_SurveyStateUpdateProxy")]
        public static extern void delete_SurveyStateUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_TiltValuesProxy")]
        public static extern void delete_TiltValuesProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_TiltValuesUpdateProxy")]
        public static extern void delete_TiltValuesUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_XFillRTXStateUpdateProxy")]
        public static extern void delete_XFillRTXStateUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_delete_XFillStateUpdateProxy")]
        public static extern void delete_XFillStateUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_DeleteFilesProgressProxy_getProgress")]
        public static extern int DeleteFilesProgressProxy_getProgress(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_DeleteFilesProgressProxy_setProgress")]
        public static extern void DeleteFilesProgressProxy_setProgress(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_DialInStatusUpdateProxy_getStatus")]
        public static extern int DialInStatusUpdateProxy_getStatus(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_DoubleVectorGNSS_getitem")]
        public static extern double DoubleVectorGNSS_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_DoubleVectorGNSS_size")]
        public static extern uint DoubleVectorGNSS_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ElectronicBubbleStateUpdateProxy_getElectronicBubbleState")]
        public static extern int ElectronicBubbleStateUpdateProxy_getElectronicBubbleState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FactoryProxy_getLinkParameterBluetoothModemSettings")]
        public static extern IntPtr FactoryProxy_getLinkParameterBluetoothModemSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FactoryProxy_getLinkParameterControllerInternetSettings")]
        public static extern IntPtr FactoryProxy_getLinkParameterControllerInternetSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FactoryProxy_getLinkParameterExternalCorrectionDataSettings")]
        public static extern IntPtr FactoryProxy_getLinkParameterExternalCorrectionDataSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FactoryProxy_getLinkParameterExternalRadioSettings")]
        public static extern IntPtr FactoryProxy_getLinkParameterExternalRadioSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FactoryProxy_getLinkParameterInternalBluetoothSettings")]
        public static extern IntPtr FactoryProxy_getLinkParameterInternalBluetoothSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FactoryProxy_getLinkParameterInternalInternetSettings")]
        public static extern IntPtr FactoryProxy_getLinkParameterInternalInternetSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FactoryProxy_getLinkParameterInternalModemSettings")]
        public static extern IntPtr FactoryProxy_getLinkParameterInternalModemSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FactoryProxy_getLinkParameterInternalRadioSettings")]
        public static extern IntPtr FactoryProxy_getLinkParameterInternalRadioSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FactoryProxy_getLinkParameterRTXSatelliteSettings")]
        public static extern IntPtr FactoryProxy_getLinkParameterRTXSatelliteSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FactoryProxy_getLinkParameterSatelliteSettings")]
        public static extern IntPtr FactoryProxy_getLinkParameterSatelliteSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FileImportProgressProxy_getProgress")]
        public static extern int FileImportProgressProxy_getProgress(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_FileImportProgressProxy_setProgress")]
        public static extern void FileImportProgressProxy_setProgress(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getAltOffsets")]
        public static extern IntPtr getAltOffsets(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getBrasatecSatellites")]
        public static extern IntPtr getBrasatecSatellites(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getBrasatecSessionInfo")]
        public static extern IntPtr getBrasatecSessionInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getBrasatecTiltedMeasurement")]
        public static extern IntPtr getBrasatecTiltedMeasurement(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getComputationIndicator")]
        public static extern int getComputationIndicator(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceAdvanced")]
        public static extern IntPtr getCorrectionDataSourceAdvanced(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceBaseSettings")]
        public static extern IntPtr getCorrectionDataSourceBaseSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceBluetoothBaseSettings")]
        public static extern IntPtr getCorrectionDataSourceBluetoothBaseSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceBluetoothRoverSettings")]
        public static extern IntPtr getCorrectionDataSourceBluetoothRoverSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceBrimetoHubSettings")]
        public static extern IntPtr getCorrectionDataSourceBrimetoHubSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceDirectIPBaseSettings")]
        public static extern IntPtr getCorrectionDataSourceDirectIPBaseSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceDirectIPSettings")]
        public static extern IntPtr getCorrectionDataSourceDirectIPSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceExternalCorrectionDataSettings")]
        public static extern IntPtr getCorrectionDataSourceExternalCorrectionDataSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceGSMBaseSettings")]
        public static extern IntPtr getCorrectionDataSourceGSMBaseSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceGSMExternalSettings")]
        public static extern IntPtr getCorrectionDataSourceGSMExternalSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceGSMInternalSettings")]
        public static extern IntPtr getCorrectionDataSourceGSMInternalSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceNTRIPSettings")]
        public static extern IntPtr getCorrectionDataSourceNTRIPSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceNTRIPWithVRSPositionSettings")]
        public static extern IntPtr getCorrectionDataSourceNTRIPWithVRSPositionSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourcePPPServiceSettings")]
        public static extern IntPtr getCorrectionDataSourcePPPServiceSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceRadioBaseSettings")]
        public static extern IntPtr getCorrectionDataSourceRadioBaseSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceRadioRoverSettings")]
        public static extern IntPtr getCorrectionDataSourceRadioRoverSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceRTXViaIpSettings")]
        public static extern IntPtr getCorrectionDataSourceRTXViaIpSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceRTXViaSatelliteSettings")]
        public static extern IntPtr getCorrectionDataSourceRTXViaSatelliteSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getCorrectionDataSourceTCPSettings")]
        public static extern IntPtr getCorrectionDataSourceTCPSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getDX")]
        public static extern double getDX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getDY")]
        public static extern double getDY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getDZ")]
        public static extern double getDZ(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getGridAreaLatOrigin")]
        public static extern double getGridAreaLatOrigin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getGridAreaLatSpacing")]
        public static extern double getGridAreaLatSpacing(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getGridAreaLongOrigin")]
        public static extern double getGridAreaLongOrigin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getGridAreaLongSpacing")]
        public static extern double getGridAreaLongSpacing(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getHeightIndicator")]
        public static extern int getHeightIndicator(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getHorizontalGridQualityIndicator")]
        public static extern int getHorizontalGridQualityIndicator(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getHorizontalInterpolationMethod")]
        public static extern int getHorizontalInterpolationMethod(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getHorizontalShiftIndicator")]
        public static extern int getHorizontalShiftIndicator(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getHorz7PQualityIndicator")]
        public static extern int getHorz7PQualityIndicator(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getINmeaBluetoothOutputSettings__SWIG_0")]
        public static extern IntPtr getINmeaBluetoothOutputSettings__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getInvolvedMivimextionMessages")]
        public static extern int getInvolvedMivimextionMessages(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getLatOffsets")]
        public static extern IntPtr getLatOffsets(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getLongOffsets")]
        public static extern IntPtr getLongOffsets(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getMeanAltOffset")]
        public static extern double getMeanAltOffset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getMeanLatOffset")]
        public static extern double getMeanLatOffset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getMeanLongOffset")]
        public static extern double getMeanLongOffset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getMessageNumber")]
        public static extern int getMessageNumber(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getMessageNumber__SWIG_1")]
        public static extern int getMessageNumber__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getModifiedJulianDate")]
        public static extern int getModifiedJulianDate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getMoloBadekasX")]
        public static extern double getMoloBadekasX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getMoloBadekasY")]
        public static extern double getMoloBadekasY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getMoloBadekasZ")]
        public static extern double getMoloBadekasZ(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getPlateNumber")]
        public static extern int getPlateNumber(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getRX")]
        public static extern double getRX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getRY")]
        public static extern double getRY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getRZ")]
        public static extern double getRZ(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getSF")]
        public static extern double getSF(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getSourceKey")]
        public static extern string getSourceKey(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getSourceName")]
        public static extern string getSourceName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getSourceNameCounter")]
        public static extern int getSourceNameCounter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getSourceSemiMajorAxis")]
        public static extern double getSourceSemiMajorAxis(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getSourceSemiMinorAxis")]
        public static extern double getSourceSemiMinorAxis(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getSystemIDNumber")]
        public static extern int getSystemIDNumber(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getSystemIDNumber__SWIG_1")]
        public static extern int getSystemIDNumber__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getTargetKey")]
        public static extern string getTargetKey(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getTargetName")]
        public static extern string getTargetName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getTargetNameCounter")]
        public static extern int getTargetNameCounter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getTargetSemiMajorAxis")]
        public static extern double getTargetSemiMajorAxis(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getTargetSemiMinorAxis")]
        public static extern double getTargetSemiMinorAxis(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getValidAreaLatExtents")]
        public static extern double getValidAreaLatExtents(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getValidAreaLatOrigin")]
        public static extern double getValidAreaLatOrigin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getValidAreaLongExtents")]
        public static extern double getValidAreaLongExtents(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getValidAreaLongOrigin")]
        public static extern double getValidAreaLongOrigin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getVert7PQualityIndicator")]
        public static extern int getVert7PQualityIndicator(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getVerticalGridQualityIndicator")]
        public static extern int getVerticalGridQualityIndicator(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getVerticalInterpolationMethod")]
        public static extern int getVerticalInterpolationMethod(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_getVerticalShiftIndicator")]
        public static extern int getVerticalShiftIndicator(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_GNSSObservationContainerProxy_getObservations")]
        public static extern IntPtr GNSSObservationContainerProxy_getObservations(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaExternalProxy_getAntennaExternal")]
        public static extern IntPtr IAntennaExternalProxy_getAntennaExternal(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaExternalProxy_setID")]
        public static extern void IAntennaExternalProxy_setID(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaExternalProxy_setSerialNumber")]
        public static extern void IAntennaExternalProxy_setSerialNumber(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaExternalProxy_SWIGUpcast")]
        public static extern IntPtr IAntennaExternalProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaInternalProxy_getAntennaInternal")]
        public static extern IntPtr IAntennaInternalProxy_getAntennaInternal(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaInternalProxy_SWIGUpcast")]
        public static extern IntPtr IAntennaInternalProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaProxy_getAntennaHeightConfiguration")]
        public static extern IntPtr IAntennaProxy_getAntennaHeightConfiguration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaProxy_getID")]
        public static extern int IAntennaProxy_getID(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaProxy_getSerialNumber")]
        public static extern string IAntennaProxy_getSerialNumber(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaProxy_getTrueAntennaHeight")]
        public static extern double IAntennaProxy_getTrueAntennaHeight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaProxy_getType")]
        public static extern int IAntennaProxy_getType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaProxy_listSupportedMeasurementMethods")]
        public static extern IntPtr IAntennaProxy_listSupportedMeasurementMethods(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAntennaProxy_setAntennaHeightConfiguration")]
        public static extern void IAntennaProxy_setAntennaHeightConfiguration(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAvailableMemoryProxy_getBytes")]
        public static extern long IAvailableMemoryProxy_getBytes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IAvailableMemoryProxy_SWIGUpcast")]
        public static extern IntPtr IAvailableMemoryProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBiasCalibrationProxy_getBiasCalibration")]
        public static extern IntPtr IBiasCalibrationProxy_getBiasCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBiasCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr IBiasCalibrationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBooleanSensorProperty_getValue")]
        public static extern bool IBooleanSensorProperty_getValue(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBooleanSensorProperty_SWIGUpcast")]
        public static extern IntPtr IBooleanSensorProperty_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_addElectronicBubbleStateListener")]
        public static extern void IBrasatecElectronicBubbleProxy_addElectronicBubbleStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_addStreamingStateChangedListener")]
        public static extern void IBrasatecElectronicBubbleProxy_addStreamingStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_addTiltValuesListener")]
        public static extern void IBrasatecElectronicBubbleProxy_addTiltValuesListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_getBrasatecElectronicBubble")]
        public static extern IntPtr IBrasatecElectronicBubbleProxy_getBrasatecElectronicBubble(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_getCalibrationAgeInformation")]
        public static extern IntPtr IBrasatecElectronicBubbleProxy_getCalibrationAgeInformation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_getElectronicBubbleState")]
        public static extern int IBrasatecElectronicBubbleProxy_getElectronicBubbleState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_getStreamingState")]
        public static extern int IBrasatecElectronicBubbleProxy_getStreamingState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_getTiltValues")]
        public static extern IntPtr IBrasatecElectronicBubbleProxy_getTiltValues(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_removeElectronicBubbleStateListener")]
        public static extern void IBrasatecElectronicBubbleProxy_removeElectronicBubbleStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_removeStreamingStateChangedListener")]
        public static extern void IBrasatecElectronicBubbleProxy_removeStreamingStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_removeTiltValuesListener")]
        public static extern void IBrasatecElectronicBubbleProxy_removeTiltValuesListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_setCalibrationAgeLimit")]
        public static extern void IBrasatecElectronicBubbleProxy_setCalibrationAgeLimit(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_startStreamingTiltValues")]
        public static extern void IBrasatecElectronicBubbleProxy_startStreamingTiltValues(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_startStreamingTiltValues__SWIG_0")]
        public static extern void IBrasatecElectronicBubbleProxy_startStreamingTiltValues__SWIG_0(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecElectronicBubbleProxy_stopStreamingTiltValues")]
        public static extern void IBrasatecElectronicBubbleProxy_stopStreamingTiltValues(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_addImuDataListener")]
        public static extern void IBrasatecInertialNavigationProxy_addImuDataListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_addImuStateListener")]
        public static extern void IBrasatecInertialNavigationProxy_addImuStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_addStreamingStateChangedListener")]
        public static extern void IBrasatecInertialNavigationProxy_addStreamingStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_getBrasatecInertialNavigation")]
        public static extern IntPtr IBrasatecInertialNavigationProxy_getBrasatecInertialNavigation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_getCalibrationAgeInformation")]
        public static extern IntPtr IBrasatecInertialNavigationProxy_getCalibrationAgeInformation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_getImuData")]
        public static extern IntPtr IBrasatecInertialNavigationProxy_getImuData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_getImuState")]
        public static extern int IBrasatecInertialNavigationProxy_getImuState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_getInertialNavigationMode")]
        public static extern int IBrasatecInertialNavigationProxy_getInertialNavigationMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_getStreamingState")]
        public static extern int IBrasatecInertialNavigationProxy_getStreamingState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_isSupported")]
        public static extern bool IBrasatecInertialNavigationProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_listSupportedInertialNavigationModes")]
        public static extern IntPtr IBrasatecInertialNavigationProxy_listSupportedInertialNavigationModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_removeImuDataListener")]
        public static extern void IBrasatecInertialNavigationProxy_removeImuDataListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_removeImuStateListener")]
        public static extern void IBrasatecInertialNavigationProxy_removeImuStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_removeStreamingStateChangedListener")]
        public static extern void IBrasatecInertialNavigationProxy_removeStreamingStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_setCalibrationAgeLimit")]
        public static extern void IBrasatecInertialNavigationProxy_setCalibrationAgeLimit(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_setInertialNavigationMode")]
        public static extern void IBrasatecInertialNavigationProxy_setInertialNavigationMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_startStreamingImuData")]
        public static extern void IBrasatecInertialNavigationProxy_startStreamingImuData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecInertialNavigationProxy_stopStreamingImuData")]
        public static extern void IBrasatecInertialNavigationProxy_stopStreamingImuData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecNmeaOutputProxy_addNmeaOutputListener")]
        public static extern void IBrasatecNmeaOutputProxy_addNmeaOutputListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecNmeaOutputProxy_configureNmeaOutput")]
        public static extern void IBrasatecNmeaOutputProxy_configureNmeaOutput(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecNmeaOutputProxy_createNmeaOutputSettings")]
        public static extern IntPtr IBrasatecNmeaOutputProxy_createNmeaOutputSettings(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecNmeaOutputProxy_getBrasatecNmeaOutput")]
        public static extern IntPtr IBrasatecNmeaOutputProxy_getBrasatecNmeaOutput(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecNmeaOutputProxy_isSupported")]
        public static extern bool IBrasatecNmeaOutputProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecNmeaOutputProxy_listSupportedNmeaDevicePort")]
        public static extern IntPtr IBrasatecNmeaOutputProxy_listSupportedNmeaDevicePort(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecNmeaOutputProxy_removeNmeaOutputListener")]
        public static extern void IBrasatecNmeaOutputProxy_removeNmeaOutputListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecOptionCodeProxy_getBrasatecOptionCode")]
        public static extern IntPtr IBrasatecOptionCodeProxy_getBrasatecOptionCode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecOptionCodeProxy_installOptionCode")]
        public static extern void IBrasatecOptionCodeProxy_installOptionCode(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecOptionCodeProxy_SWIGUpcast")]
        public static extern IntPtr IBrasatecOptionCodeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_addPositionListener")]
        public static extern void IBrasatecPositioningProxy_addPositionListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_addStreamingStateChangedListener")]
        public static extern void IBrasatecPositioningProxy_addStreamingStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_createPositioningParameter")]
        public static extern IntPtr IBrasatecPositioningProxy_createPositioningParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_getBrasatecPositioning")]
        public static extern IntPtr IBrasatecPositioningProxy_getBrasatecPositioning(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_getStreamingState")]
        public static extern int IBrasatecPositioningProxy_getStreamingState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_isSupported")]
        public static extern bool IBrasatecPositioningProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_listSupportedPositioningParameterTypes")]
        public static extern IntPtr IBrasatecPositioningProxy_listSupportedPositioningParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_removePositionListener")]
        public static extern void IBrasatecPositioningProxy_removePositionListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_removeStreamingStateChangedListener")]
        public static extern void IBrasatecPositioningProxy_removeStreamingStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_startPositioning")]
        public static extern void IBrasatecPositioningProxy_startPositioning(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_stopPositioning")]
        public static extern void IBrasatecPositioningProxy_stopPositioning(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecPositioningProxy_SWIGUpcast")]
        public static extern IntPtr IBrasatecPositioningProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRadioConfigurationGnssProxy_createRadioConfiguration")]
        public static extern IntPtr IBrasatecRadioConfigurationGnssProxy_createRadioConfiguration(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRadioConfigurationGnssProxy_getBrasatecRadioConfigurationGnss")]
        public static extern IntPtr IBrasatecRadioConfigurationGnssProxy_getBrasatecRadioConfigurationGnss(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRadioConfigurationGnssProxy_getRadioConfiguration")]
        public static extern IntPtr IBrasatecRadioConfigurationGnssProxy_getRadioConfiguration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRadioConfigurationGnssProxy_isSupported")]
        public static extern bool IBrasatecRadioConfigurationGnssProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRadioConfigurationGnssProxy_listSupportedRadioProtocols")]
        public static extern IntPtr IBrasatecRadioConfigurationGnssProxy_listSupportedRadioProtocols(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRadioConfigurationGnssProxy_setRadioConfiguration")]
        public static extern void IBrasatecRadioConfigurationGnssProxy_setRadioConfiguration(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRadioConfigurationGnssProxy_SWIGUpcast")]
        public static extern IntPtr IBrasatecRadioConfigurationGnssProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_addDeleteFilesProgressListener")]
        public static extern void IBrasatecReceiverFilesProxy_addDeleteFilesProgressListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_addFileImportProgressListener")]
        public static extern void IBrasatecReceiverFilesProxy_addFileImportProgressListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_cancelDeleteAllFiles")]
        public static extern void IBrasatecReceiverFilesProxy_cancelDeleteAllFiles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_cancelImport")]
        public static extern void IBrasatecReceiverFilesProxy_cancelImport(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_deleteAllFiles")]
        public static extern void IBrasatecReceiverFilesProxy_deleteAllFiles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_deleteFile")]
        public static extern void IBrasatecReceiverFilesProxy_deleteFile(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_getBrasatecReceiverFiles")]
        public static extern IntPtr IBrasatecReceiverFilesProxy_getBrasatecReceiverFiles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_importFile")]
        public static extern void IBrasatecReceiverFilesProxy_importFile(HandleRef jarg1, HandleRef jarg2, string jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_readFileList")]
        public static extern IntPtr IBrasatecReceiverFilesProxy_readFileList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_removeDeleteFilesProgressListener")]
        public static extern void IBrasatecReceiverFilesProxy_removeDeleteFilesProgressListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_removeFileImportProgressListener")]
        public static extern void IBrasatecReceiverFilesProxy_removeFileImportProgressListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecReceiverFilesProxy_SWIGUpcast")]
        public static extern IntPtr IBrasatecReceiverFilesProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKInitialization_getBrasatecRTKInitialization")]
        public static extern IntPtr IBrasatecRTKInitialization_getBrasatecRTKInitialization(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKInitializationProxy_reset")]
        public static extern void IBrasatecRTKInitializationProxy_reset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKInitializationProxy_SWIGUpcast")]
        public static extern IntPtr IBrasatecRTKInitializationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurvey_getBrasatecRTKSurvey")]
        public static extern IntPtr IBrasatecRTKSurvey_getBrasatecRTKSurvey(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_addCorrectionDataReceivedListener")]
        public static extern void IBrasatecRTKSurveyProxy_addCorrectionDataReceivedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_addReferenceStationListener")]
        public static extern void IBrasatecRTKSurveyProxy_addReferenceStationListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_addRTCMOnlineMivimextionListener")]
        public static extern void IBrasatecRTKSurveyProxy_addRTCMOnlineMivimextionListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_addSurveyStateListener")]
        public static extern void IBrasatecRTKSurveyProxy_addSurveyStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_addXFillRTXStateListener")]
        public static extern void IBrasatecRTKSurveyProxy_addXFillRTXStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_addXFillStateListener")]
        public static extern void IBrasatecRTKSurveyProxy_addXFillStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_cancelStartSurvey")]
        public static extern void IBrasatecRTKSurveyProxy_cancelStartSurvey(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_createCorrectionDataSource")]
        public static extern IntPtr IBrasatecRTKSurveyProxy_createCorrectionDataSource(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_createLinkParameter")]
        public static extern IntPtr IBrasatecRTKSurveyProxy_createLinkParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_createRTKFeature")]
        public static extern IntPtr IBrasatecRTKSurveyProxy_createRTKFeature(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_disconnectCorrectionSource")]
        public static extern void IBrasatecRTKSurveyProxy_disconnectCorrectionSource(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_endSurvey")]
        public static extern void IBrasatecRTKSurveyProxy_endSurvey(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_getSurveySettings")]
        public static extern IntPtr IBrasatecRTKSurveyProxy_getSurveySettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_getSurveyState")]
        public static extern int IBrasatecRTKSurveyProxy_getSurveyState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_getXFillRTXState")]
        public static extern int IBrasatecRTKSurveyProxy_getXFillRTXState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_getXFillState")]
        public static extern int IBrasatecRTKSurveyProxy_getXFillState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_isSupported__SWIG_0")]
        public static extern bool IBrasatecRTKSurveyProxy_isSupported__SWIG_0(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_isSupported__SWIG_1")]
        public static extern bool IBrasatecRTKSurveyProxy_isSupported__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_isSupported__SWIG_2")]
        public static extern bool IBrasatecRTKSurveyProxy_isSupported__SWIG_2(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_listSupportedCorrectionDataSourceTypes")]
        public static extern IntPtr IBrasatecRTKSurveyProxy_listSupportedCorrectionDataSourceTypes(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_listSupportedLinkParameterTypes")]
        public static extern IntPtr IBrasatecRTKSurveyProxy_listSupportedLinkParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_listSupportedRTKFeatureTypes")]
        public static extern IntPtr IBrasatecRTKSurveyProxy_listSupportedRTKFeatureTypes(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_removeCorrectionDataReceivedListener")]
        public static extern void IBrasatecRTKSurveyProxy_removeCorrectionDataReceivedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_removeReferenceStationListener")]
        public static extern void IBrasatecRTKSurveyProxy_removeReferenceStationListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_removeRTCMOnlineMivimextionListener")]
        public static extern void IBrasatecRTKSurveyProxy_removeRTCMOnlineMivimextionListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_removeSurveyStateListener")]
        public static extern void IBrasatecRTKSurveyProxy_removeSurveyStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_removeXFillRTXStateListener")]
        public static extern void IBrasatecRTKSurveyProxy_removeXFillRTXStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_removeXFillStateListener")]
        public static extern void IBrasatecRTKSurveyProxy_removeXFillStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_startSurvey")]
        public static extern void IBrasatecRTKSurveyProxy_startSurvey(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTKSurveyProxy_SWIGUpcast")]
        public static extern IntPtr IBrasatecRTKSurveyProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTXQuickStart_getBrasatecRTXQuickStart")]
        public static extern IntPtr IBrasatecRTXQuickStart_getBrasatecRTXQuickStart(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTXQuickStartProxy_addRTXInitializationStateListener")]
        public static extern void IBrasatecRTXQuickStartProxy_addRTXInitializationStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTXQuickStartProxy_cancelInitRTXReferencePosition")]
        public static extern void IBrasatecRTXQuickStartProxy_cancelInitRTXReferencePosition(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTXQuickStartProxy_completeInitialization")]
        public static extern void IBrasatecRTXQuickStartProxy_completeInitialization(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTXQuickStartProxy_getCurrentState")]
        public static extern int IBrasatecRTXQuickStartProxy_getCurrentState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTXQuickStartProxy_initRTXReferencePosition")]
        public static extern void IBrasatecRTXQuickStartProxy_initRTXReferencePosition(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTXQuickStartProxy_removeRTXInitializationStateListener")]
        public static extern void IBrasatecRTXQuickStartProxy_removeRTXInitializationStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecRTXQuickStartProxy_SWIGUpcast")]
        public static extern IntPtr IBrasatecRTXQuickStartProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_addSatelliteUpdateListener")]
        public static extern void IBrasatecSatellites_addSatelliteUpdateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_createSatelliteMaskParameter")]
        public static extern IntPtr IBrasatecSatellites_createSatelliteMaskParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_getSatelliteMask")]
        public static extern IntPtr IBrasatecSatellites_getSatelliteMask(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_isSupported__SWIG_0")]
        public static extern bool IBrasatecSatellites_isSupported__SWIG_0(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_isSupported__SWIG_1")]
        public static extern bool IBrasatecSatellites_isSupported__SWIG_1(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_listSupportedSatelliteMaskParameterTypes")]
        public static extern IntPtr IBrasatecSatellites_listSupportedSatelliteMaskParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_listSupportedSatelliteTypes")]
        public static extern IntPtr IBrasatecSatellites_listSupportedSatelliteTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_removeSatelliteUpdateListener")]
        public static extern void IBrasatecSatellites_removeSatelliteUpdateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_resetSatelliteTracking")]
        public static extern void IBrasatecSatellites_resetSatelliteTracking(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_setSatelliteEnabled")]
        public static extern void IBrasatecSatellites_setSatelliteEnabled(HandleRef jarg1, HandleRef jarg2, bool jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_setSatelliteMask")]
        public static extern void IBrasatecSatellites_setSatelliteMask(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_startSatelliteStreaming")]
        public static extern void IBrasatecSatellites_startSatelliteStreaming(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_stopSatelliteStreaming")]
        public static extern void IBrasatecSatellites_stopSatelliteStreaming(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSatellites_SWIGUpcast")]
        public static extern IntPtr IBrasatecSatellites_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSessionInfo_deleteSession")]
        public static extern void IBrasatecSessionInfo_deleteSession(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSessionInfo_readSessionList")]
        public static extern IntPtr IBrasatecSessionInfo_readSessionList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecSessionInfo_SWIGUpcast")]
        public static extern IntPtr IBrasatecSessionInfo_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecTiltedMeasurement_addPositionListener")]
        public static extern void IBrasatecTiltedMeasurement_addPositionListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecTiltedMeasurement_addStreamingStateChangedListener")]
        public static extern void IBrasatecTiltedMeasurement_addStreamingStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecTiltedMeasurement_getStreamingState")]
        public static extern int IBrasatecTiltedMeasurement_getStreamingState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecTiltedMeasurement_getTiltSensorCalibrationState")]
        public static extern int IBrasatecTiltedMeasurement_getTiltSensorCalibrationState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecTiltedMeasurement_removePositionListener")]
        public static extern void IBrasatecTiltedMeasurement_removePositionListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecTiltedMeasurement_removeStreamingStateChangedListener")]
        public static extern void IBrasatecTiltedMeasurement_removeStreamingStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecTiltedMeasurement_startPositioning")]
        public static extern void IBrasatecTiltedMeasurement_startPositioning(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecTiltedMeasurement_stopPositioning")]
        public static extern void IBrasatecTiltedMeasurement_stopPositioning(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IBrasatecTiltedMeasurement_SWIGUpcast")]
        public static extern IntPtr IBrasatecTiltedMeasurement_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICoordinateObservationProxy_getCoordinates")]
        public static extern IntPtr ICoordinateObservationProxy_getCoordinates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICoordinateObservationProxy_SWIGUpcast")]
        public static extern IntPtr ICoordinateObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionAgeObservationProxy_getAge")]
        public static extern double ICorrectionAgeObservationProxy_getAge(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionAgeObservationProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionAgeObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataReceivedListenerProxy_director_connect")]
        public static extern void ICorrectionDataReceivedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ICorrectionDataReceivedListenerProxy.SwigDelegateICorrectionDataReceivedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataReceivedListenerProxy_onCorrectionDataReceivedUpdate")]
        public static extern void ICorrectionDataReceivedListenerProxy_onCorrectionDataReceivedUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceAdvancedProxy_getDataFormat")]
        public static extern int ICorrectionDataSourceAdvancedProxy_getDataFormat(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceAdvancedProxy_listSupportedCorrectionDataFormats")]
        public static extern IntPtr ICorrectionDataSourceAdvancedProxy_listSupportedCorrectionDataFormats(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceAdvancedProxy_setDataFormat")]
        public static extern void ICorrectionDataSourceAdvancedProxy_setDataFormat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceAdvancedProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceAdvancedProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBaseSettingsProxy_getCode")]
        public static extern string ICorrectionDataSourceBaseSettingsProxy_getCode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBaseSettingsProxy_getCoordinates")]
        public static extern IntPtr ICorrectionDataSourceBaseSettingsProxy_getCoordinates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBaseSettingsProxy_getName")]
        public static extern string ICorrectionDataSourceBaseSettingsProxy_getName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBaseSettingsProxy_getStationIndex")]
        public static extern short ICorrectionDataSourceBaseSettingsProxy_getStationIndex(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBaseSettingsProxy_setCode")]
        public static extern void ICorrectionDataSourceBaseSettingsProxy_setCode(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBaseSettingsProxy_setCoordinates")]
        public static extern void ICorrectionDataSourceBaseSettingsProxy_setCoordinates(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBaseSettingsProxy_setName")]
        public static extern void ICorrectionDataSourceBaseSettingsProxy_setName(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBaseSettingsProxy_setStationIndex")]
        public static extern void ICorrectionDataSourceBaseSettingsProxy_setStationIndex(HandleRef jarg1, short jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBaseSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceBaseSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBluetoothBaseSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceBluetoothBaseSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBluetoothRoverSettingsProxy_getBaseStationIndex")]
        public static extern short ICorrectionDataSourceBluetoothRoverSettingsProxy_getBaseStationIndex(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBluetoothRoverSettingsProxy_getBluetoothAddress")]
        public static extern string ICorrectionDataSourceBluetoothRoverSettingsProxy_getBluetoothAddress(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBluetoothRoverSettingsProxy_loadBluetoothDevices")]
        public static extern IntPtr ICorrectionDataSourceBluetoothRoverSettingsProxy_loadBluetoothDevices(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBluetoothRoverSettingsProxy_reconnectBluetoothDevice")]
        public static extern void ICorrectionDataSourceBluetoothRoverSettingsProxy_reconnectBluetoothDevice(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBluetoothRoverSettingsProxy_setBaseStationIndex")]
        public static extern void ICorrectionDataSourceBluetoothRoverSettingsProxy_setBaseStationIndex(HandleRef jarg1, short jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBluetoothRoverSettingsProxy_setBluetoothAddress")]
        public static extern void ICorrectionDataSourceBluetoothRoverSettingsProxy_setBluetoothAddress(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBluetoothRoverSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceBluetoothRoverSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBluetoothSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceBluetoothSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_addConnectionStateListener")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_addConnectionStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalCorrectionDataFormat")]
        public static extern int ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalCorrectionDataFormat(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalCorrectionType")]
        public static extern int ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalCorrectionType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalMountPoint")]
        public static extern string ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalMountPoint(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalPassword")]
        public static extern string ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalPassword(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalServerAddress")]
        public static extern string ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalServerAddress(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalServerPort")]
        public static extern int ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalServerPort(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalUser")]
        public static extern string ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalUser(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getUseLocalSettings")]
        public static extern bool ICorrectionDataSourceBrimetoHubSettingsProxy_getUseLocalSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getUseRTXFallBack")]
        public static extern bool ICorrectionDataSourceBrimetoHubSettingsProxy_getUseRTXFallBack(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getUseSBAS")]
        public static extern bool ICorrectionDataSourceBrimetoHubSettingsProxy_getUseSBAS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_getUseSurveyMonitor")]
        public static extern bool ICorrectionDataSourceBrimetoHubSettingsProxy_getUseSurveyMonitor(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_removeConnectionStateListener")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_removeConnectionStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalCorrectionDataFormat")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalCorrectionDataFormat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalCorrectionType")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalCorrectionType(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalMountPoint")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalMountPoint(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalPassword")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalPassword(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalServerAddress")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalServerAddress(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalServerPort")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalServerPort(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalUser")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalUser(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setUseLocalSettings")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setUseLocalSettings(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setUseRTXFallBack")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setUseRTXFallBack(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setUseSBAS")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setUseSBAS(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_setUseSurveyMonitor")]
        public static extern void ICorrectionDataSourceBrimetoHubSettingsProxy_setUseSurveyMonitor(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceBrimetoHubSettingsProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr ICorrectionDataSourceBrimetoHubSettingsProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceDirectIPBaseSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceDirectIPBaseSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceDirectIPSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceDirectIPSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceExternalCorrectionDataSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceExternalCorrectionDataSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMBaseSettingsProxy_addDialInStatusListener")]
        public static extern void ICorrectionDataSourceGSMBaseSettingsProxy_addDialInStatusListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMBaseSettingsProxy_getDialCommand")]
        public static extern string ICorrectionDataSourceGSMBaseSettingsProxy_getDialCommand(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMBaseSettingsProxy_getDialInitCommand")]
        public static extern string ICorrectionDataSourceGSMBaseSettingsProxy_getDialInitCommand(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMBaseSettingsProxy_getDialInNumber")]
        public static extern string ICorrectionDataSourceGSMBaseSettingsProxy_getDialInNumber(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMBaseSettingsProxy_removeDialInStatusListener")]
        public static extern void ICorrectionDataSourceGSMBaseSettingsProxy_removeDialInStatusListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMBaseSettingsProxy_setDialCommand")]
        public static extern void ICorrectionDataSourceGSMBaseSettingsProxy_setDialCommand(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMBaseSettingsProxy_setDialInitCommand")]
        public static extern void ICorrectionDataSourceGSMBaseSettingsProxy_setDialInitCommand(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMBaseSettingsProxy_setDialInNumber")]
        public static extern void ICorrectionDataSourceGSMBaseSettingsProxy_setDialInNumber(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMBaseSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceGSMBaseSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMExternalSettingsProxy_getHangUpCommand")]
        public static extern string ICorrectionDataSourceGSMExternalSettingsProxy_getHangUpCommand(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMExternalSettingsProxy_setHangUpCommand")]
        public static extern void ICorrectionDataSourceGSMExternalSettingsProxy_setHangUpCommand(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMExternalSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceGSMExternalSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_addDialInStatusListener")]
        public static extern void ICorrectionDataSourceGSMInternalSettingsProxy_addDialInStatusListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_getDataFormat")]
        public static extern int ICorrectionDataSourceGSMInternalSettingsProxy_getDataFormat(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_getDialCommand")]
        public static extern string ICorrectionDataSourceGSMInternalSettingsProxy_getDialCommand(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_getDialInitCommand")]
        public static extern string ICorrectionDataSourceGSMInternalSettingsProxy_getDialInitCommand(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_getDialInNumber")]
        public static extern string ICorrectionDataSourceGSMInternalSettingsProxy_getDialInNumber(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_removeDialInStatusListener")]
        public static extern void ICorrectionDataSourceGSMInternalSettingsProxy_removeDialInStatusListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_setDataFormat")]
        public static extern void ICorrectionDataSourceGSMInternalSettingsProxy_setDataFormat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_setDialCommand")]
        public static extern void ICorrectionDataSourceGSMInternalSettingsProxy_setDialCommand(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_setDialInitCommand")]
        public static extern void ICorrectionDataSourceGSMInternalSettingsProxy_setDialInitCommand(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_setDialInNumber")]
        public static extern void ICorrectionDataSourceGSMInternalSettingsProxy_setDialInNumber(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceGSMInternalSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceGSMInternalSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_addConnectionStateListener")]
        public static extern void ICorrectionDataSourceNTRIPSettingsProxy_addConnectionStateListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IRTKConnectionStatusListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_getMountPoint")]
        public static extern string ICorrectionDataSourceNTRIPSettingsProxy_getMountPoint(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_getPassword")]
        public static extern string ICorrectionDataSourceNTRIPSettingsProxy_getPassword(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_getServerAddress")]
        public static extern string ICorrectionDataSourceNTRIPSettingsProxy_getServerAddress(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_getServerPort")]
        public static extern int ICorrectionDataSourceNTRIPSettingsProxy_getServerPort(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_getUser")]
        public static extern string ICorrectionDataSourceNTRIPSettingsProxy_getUser(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_removeConnectionStateListener")]
        public static extern void ICorrectionDataSourceNTRIPSettingsProxy_removeConnectionStateListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IRTKConnectionStatusListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_removeMountPointRequestCallback")]
        public static extern void ICorrectionDataSourceNTRIPSettingsProxy_removeMountPointRequestCallback(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_setMountPoint")]
        public static extern void ICorrectionDataSourceNTRIPSettingsProxy_setMountPoint(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_setMountPointRequestCallback")]
        public static extern void ICorrectionDataSourceNTRIPSettingsProxy_setMountPointRequestCallback(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_setPassword")]
        public static extern void ICorrectionDataSourceNTRIPSettingsProxy_setPassword(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_setServerAddress")]
        public static extern void ICorrectionDataSourceNTRIPSettingsProxy_setServerAddress(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_setServerPort")]
        public static extern void ICorrectionDataSourceNTRIPSettingsProxy_setServerPort(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_setUser")]
        public static extern void ICorrectionDataSourceNTRIPSettingsProxy_setUser(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceNTRIPSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_addConnectionStateListener")]
        public static extern void ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_addConnectionStateListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IRTKConnectionStatusListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getCoordinates")]
        public static extern IntPtr ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getCoordinates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getMountPoint")]
        public static extern string ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getMountPoint(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getPassword")]
        public static extern string ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getPassword(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getServerAddress")]
        public static extern string ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getServerAddress(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getServerPort")]
        public static extern int ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getServerPort(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getUser")]
        public static extern string ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_getUser(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_removeConnectionStateListener")]
        public static extern void ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_removeConnectionStateListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IRTKConnectionStatusListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_removeMountPointRequestCallback")]
        public static extern void ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_removeMountPointRequestCallback(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setCoordinates")]
        public static extern void ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setCoordinates(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setMountPoint")]
        public static extern void ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setMountPoint(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setMountPointRequestCallback")]
        public static extern void ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setMountPointRequestCallback(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setPassword")]
        public static extern void ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setPassword(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setServerAddress")]
        public static extern void ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setServerAddress(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setServerPort")]
        public static extern void ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setServerPort(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setUser")]
        public static extern void ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_setUser(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourcePPPServiceSettingsProxy_getName")]
        public static extern string ICorrectionDataSourcePPPServiceSettingsProxy_getName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourcePPPServiceSettingsProxy_setName")]
        public static extern void ICorrectionDataSourcePPPServiceSettingsProxy_setName(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourcePPPServiceSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourcePPPServiceSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceProxy_getType")]
        public static extern int ICorrectionDataSourceProxy_getType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceRadioBaseSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceRadioBaseSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceRadioRoverSettingsProxy_getBaseStationIndex")]
        public static extern short ICorrectionDataSourceRadioRoverSettingsProxy_getBaseStationIndex(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceRadioRoverSettingsProxy_setBaseStationIndex")]
        public static extern void ICorrectionDataSourceRadioRoverSettingsProxy_setBaseStationIndex(HandleRef jarg1, short jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceRadioRoverSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceRadioRoverSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceRadioSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ICorrectionDataSourceRadioSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceRTXViaIpSettingsProxy_getStream")]
        public static extern int ICorrectionDataSourceRTXViaIpSettingsProxy_getStream(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceRTXViaIpSettingsProxy_listSupportedRTXDataStreams")]
        public static extern IntPtr ICorrectionDataSourceRTXViaIpSettingsProxy_listSupportedRTXDataStreams(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceRTXViaIpSettingsProxy_setStream")]
        public static extern void ICorrectionDataSourceRTXViaIpSettingsProxy_setStream(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceRTXViaIpSettingsProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr ICorrectionDataSourceRTXViaIpSettingsProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceRTXViaSatelliteSettingsProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr ICorrectionDataSourceRTXViaSatelliteSettingsProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceTCPSettingsProxy_addConnectionStateListener")]
        public static extern void ICorrectionDataSourceTCPSettingsProxy_addConnectionStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceTCPSettingsProxy_getServerAddress")]
        public static extern string ICorrectionDataSourceTCPSettingsProxy_getServerAddress(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceTCPSettingsProxy_getServerPort")]
        public static extern int ICorrectionDataSourceTCPSettingsProxy_getServerPort(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceTCPSettingsProxy_removeConnectionStateListener")]
        public static extern void ICorrectionDataSourceTCPSettingsProxy_removeConnectionStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceTCPSettingsProxy_setServerAddress")]
        public static extern void ICorrectionDataSourceTCPSettingsProxy_setServerAddress(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceTCPSettingsProxy_setServerPort")]
        public static extern void ICorrectionDataSourceTCPSettingsProxy_setServerPort(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ICorrectionDataSourceTCPSettingsProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr ICorrectionDataSourceTCPSettingsProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IDeleteFilesProgressListenerProxy_director_connect")]
        public static extern void IDeleteFilesProgressListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IDeleteFilesProgressListenerProxy.SwigDelegateIDeleteFilesProgressListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IDeleteFilesProgressListenerProxy_onDeleteProgressUpdate")]
        public static extern void IDeleteFilesProgressListenerProxy_onDeleteProgressUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IDialInStatusListenerProxy_director_connect")]
        public static extern void IDialInStatusListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IDialInStatusListenerProxy.SwigDelegateIDialInStatusListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IDialInStatusListenerProxy_onDialInStatusChanged")]
        public static extern void IDialInStatusListenerProxy_onDialInStatusChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IDilutionOfPrecisionObservationProxy_getHDOP")]
        public static extern double IDilutionOfPrecisionObservationProxy_getHDOP(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IDilutionOfPrecisionObservationProxy_getPDOP")]
        public static extern double IDilutionOfPrecisionObservationProxy_getPDOP(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IDilutionOfPrecisionObservationProxy_getVDOP")]
        public static extern double IDilutionOfPrecisionObservationProxy_getVDOP(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IDilutionOfPrecisionObservationProxy_SWIGUpcast")]
        public static extern IntPtr IDilutionOfPrecisionObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IElectronicBubbleStateListenerProxy_director_connect")]
        public static extern void IElectronicBubbleStateListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IElectronicBubbleStateListenerProxy.SwigDelegateIElectronicBubbleStateListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IElectronicBubbleStateListenerProxy_onElectronicBubbleStateUpdate")]
        public static extern void IElectronicBubbleStateListenerProxy_onElectronicBubbleStateUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IEpochObservationProxy_getEpoch")]
        public static extern int IEpochObservationProxy_getEpoch(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IEpochObservationProxy_SWIGUpcast")]
        public static extern IntPtr IEpochObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IExtendedDilutionOfPrecisionObservationProxy_getGDOP")]
        public static extern double IExtendedDilutionOfPrecisionObservationProxy_getGDOP(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IExtendedDilutionOfPrecisionObservationProxy_getTDOP")]
        public static extern double IExtendedDilutionOfPrecisionObservationProxy_getTDOP(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IExtendedDilutionOfPrecisionObservationProxy_SWIGUpcast")]
        public static extern IntPtr IExtendedDilutionOfPrecisionObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IFastStaticSurveyLogSessionProxy_cancelMeasurement")]
        public static extern void IFastStaticSurveyLogSessionProxy_cancelMeasurement(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IFastStaticSurveyLogSessionProxy_startMeasurement")]
        public static extern void IFastStaticSurveyLogSessionProxy_startMeasurement(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IFastStaticSurveyLogSessionProxy_storeMeasurement")]
        public static extern void IFastStaticSurveyLogSessionProxy_storeMeasurement(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IFastStaticSurveyLogSessionProxy_SWIGUpcast")]
        public static extern IntPtr IFastStaticSurveyLogSessionProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IFileImportProgressListenerProxy_change_ownership")]
        public static extern void IFileImportProgressListenerProxy_change_ownership(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IFileImportProgressListenerProxy.SwigDelegateIFileImportProgressListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IFileImportProgressListenerProxy_onFileImportProgressUpdate")]
        public static extern void IFileImportProgressListenerProxy_onFileImportProgressUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGeoidUndulationObservationProxy_getDeviation")]
        public static extern double IGeoidUndulationObservationProxy_getDeviation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGeoidUndulationObservationProxy_SWIGUpcast")]
        public static extern IntPtr IGeoidUndulationObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getCoordinateObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ICoordinateObservationProxy IGNSSObservationProxy_getCoordinateObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getCorrectionAgeObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ICorrectionAgeObservationProxy IGNSSObservationProxy_getCorrectionAgeObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getDilutionOfPrecisionObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IDilutionOfPrecisionObservationProxy IGNSSObservationProxy_getDilutionOfPrecisionObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getEpochObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IEpochObservationProxy IGNSSObservationProxy_getEpochObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getExtendedDilutionOfPrecisionObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IExtendedDilutionOfPrecisionObservationProxy IGNSSObservationProxy_getExtendedDilutionOfPrecisionObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getGeoidUndulationObservation")]
        public static extern IntPtr IGNSSObservationProxy_getGeoidUndulationObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getGNSSTiltObservation")]
        public static extern IntPtr IGNSSObservationProxy_getGNSSTiltObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getGPSTimeObservation")]
        public static extern IntPtr IGNSSObservationProxy_getGPSTimeObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getGroundCoordinateObservation")]
        public static extern IntPtr IGNSSObservationProxy_getGroundCoordinateObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getGroundPrecisionObservation")]
        public static extern IntPtr IGNSSObservationProxy_getGroundPrecisionObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getIMUAlignmentStatusObservation")]
        public static extern IntPtr IGNSSObservationProxy_getIMUAlignmentStatusObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getMagneticDisturbanceObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IMagneticDisturbanceObservationProxy IGNSSObservationProxy_getMagneticDisturbanceObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getMotionStateObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IMotionStateObservationProxy IGNSSObservationProxy_getMotionStateObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getObservationType")]
        public static extern int IGNSSObservationProxy_getObservationType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getPositionSigmaObservation")]
        public static extern IntPtr IGNSSObservationProxy_getPositionSigmaObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getPrecisionObservation")]
        public static extern IntPtr IGNSSObservationProxy_getPrecisionObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getRatioAtInitializationObservation")]
        public static extern IntPtr IGNSSObservationProxy_getRatioAtInitializationObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getReferenceSystemObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IReferenceSystemObservationProxy IGNSSObservationProxy_getReferenceSystemObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getRMSObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IRMSObservationProxy IGNSSObservationProxy_getRMSObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getRTKProgressObservation")]
        public static extern IntPtr IGNSSObservationProxy_getRTKProgressObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getRTKStatusObservation")]
        public static extern IntPtr IGNSSObservationProxy_getRTKStatusObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getRTXPositionTypeObservation")]
        public static extern IntPtr IGNSSObservationProxy_getRTXPositionTypeObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getRTXVelocityObservation")]
        public static extern IntPtr IGNSSObservationProxy_getRTXVelocityObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getSatellitesObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ISatellitesObservationProxy IGNSSObservationProxy_getSatellitesObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getSolutionTypeObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ISolutionTypeObservationProxy IGNSSObservationProxy_getSolutionTypeObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getTiltPrecisionObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ITiltPrecisionObservationProxy IGNSSObservationProxy_getTiltPrecisionObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getVCVObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IVCVObservationProxy IGNSSObservationProxy_getVCVObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationProxy_getVelocityObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IVelocityObservationProxy IGNSSObservationProxy_getVelocityObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationVector_Add")]
        public static extern void IGNSSObservationVector_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationVector_Clear")]
        public static extern void IGNSSObservationVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationVector_getitem")]
        public static extern IntPtr IGNSSObservationVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSObservationVector_size")]
        public static extern uint IGNSSObservationVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSTiltObservationProxy_getPitch")]
        public static extern double IGNSSTiltObservationProxy_getPitch(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSTiltObservationProxy_getRoll")]
        public static extern double IGNSSTiltObservationProxy_getRoll(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSTiltObservationProxy_getYaw")]
        public static extern double IGNSSTiltObservationProxy_getYaw(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGNSSTiltObservationProxy_SWIGUpcast")]
        public static extern IntPtr IGNSSTiltObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGPSTimeObservationProxy_getGPSTime")]
        public static extern double IGPSTimeObservationProxy_getGPSTime(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGPSTimeObservationProxy_getGPSUTCOffset")]
        public static extern int IGPSTimeObservationProxy_getGPSUTCOffset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGPSTimeObservationProxy_SWIGUpcast")]
        public static extern IntPtr IGPSTimeObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGroundCoordinateObservationProxy_SWIGUpcast")]
        public static extern IntPtr IGroundCoordinateObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IGroundPrecisionObservationProxy_SWIGUpcast")]
        public static extern IntPtr IGroundPrecisionObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IIMUAlignmentStatusObservationProxy_getIMUAlignmentStatus")]
        public static extern int IIMUAlignmentStatusObservationProxy_getIMUAlignmentStatus(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IIMUAlignmentStatusObservationProxy_SWIGUpcast")]
        public static extern IntPtr IIMUAlignmentStatusObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IInertialNavigationImuDataListenerProxy_director_callback_set")]
        public static extern void IInertialNavigationImuDataListenerProxy_director_callback_set(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IInertialNavigationImuDataListenerProxy.SwigDelegateIInertialNavigationImuDataListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IInertialNavigationImuDataListenerProxy_onImuDataUpdate")]
        public static extern void IInertialNavigationImuDataListenerProxy_onImuDataUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IInertialNavigationImuStateListenerProxy_director_connect_SWIG_0")]
        public static extern void IInertialNavigationImuStateListenerProxy_director_connect_SWIG_0(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IInertialNavigationImuStateListenerProxy.ImuStateUpdateDelegate jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IInertialNavigationImuStateListenerProxy_onImuStateUpdate")]
        public static extern void IInertialNavigationImuStateListenerProxy_onImuStateUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IIntegerSensorProperty_getValue")]
        public static extern int IIntegerSensorProperty_getValue(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IIntegerSensorProperty_SWIGSmartPtrUpcast")]
        public static extern IntPtr IIntegerSensorProperty_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IIsCatalystReceiverPropertyProxy_getIsCatalystReceiverProperty")]
        public static extern IntPtr IIsCatalystReceiverPropertyProxy_getIsCatalystReceiverProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IIsCatalystReceiverPropertyProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr IIsCatalystReceiverPropertyProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkErrorListenerProxy_director_connect")]
        public static extern void ILinkErrorListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ILinkErrorListenerProxy.SwigDelegateILinkErrorListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkErrorListenerProxy_onConnectionLost")]
        public static extern void ILinkErrorListenerProxy_onConnectionLost(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterBluetoothModemSettingsProxy_getBluetoothAddress")]
        public static extern string ILinkParameterBluetoothModemSettingsProxy_getBluetoothAddress(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterBluetoothModemSettingsProxy_getBluetoothPin")]
        public static extern string ILinkParameterBluetoothModemSettingsProxy_getBluetoothPin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterBluetoothModemSettingsProxy_getModemPin")]
        public static extern string ILinkParameterBluetoothModemSettingsProxy_getModemPin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterBluetoothModemSettingsProxy_loadBluetoothDevices")]
        public static extern IntPtr ILinkParameterBluetoothModemSettingsProxy_loadBluetoothDevices(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterBluetoothModemSettingsProxy_reconnectBluetoothDevice")]
        public static extern void ILinkParameterBluetoothModemSettingsProxy_reconnectBluetoothDevice(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterBluetoothModemSettingsProxy_setBluetoothAddress")]
        public static extern void ILinkParameterBluetoothModemSettingsProxy_setBluetoothAddress(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterBluetoothModemSettingsProxy_setBluetoothPin")]
        public static extern void ILinkParameterBluetoothModemSettingsProxy_setBluetoothPin(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterBluetoothModemSettingsProxy_setModemPin")]
        public static extern void ILinkParameterBluetoothModemSettingsProxy_setModemPin(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterBluetoothModemSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterBluetoothModemSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterControllerInternetSettingsProxy_addLinkErrorListener")]
        public static extern void ILinkParameterControllerInternetSettingsProxy_addLinkErrorListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterControllerInternetSettingsProxy_getCommunicator")]
        public static extern IntPtr ILinkParameterControllerInternetSettingsProxy_getCommunicator(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterControllerInternetSettingsProxy_reconnectLink")]
        public static extern void ILinkParameterControllerInternetSettingsProxy_reconnectLink(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterControllerInternetSettingsProxy_removeLinkErrorListener")]
        public static extern void ILinkParameterControllerInternetSettingsProxy_removeLinkErrorListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterControllerInternetSettingsProxy_setCommunicator")]
        public static extern void ILinkParameterControllerInternetSettingsProxy_setCommunicator(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterControllerInternetSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterControllerInternetSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalCorrectionDataSettingsProxy_inputCorrectionData")]
        public static extern void ILinkParameterExternalCorrectionDataSettingsProxy_inputCorrectionData(HandleRef jarg1, byte[] jarg2, uint jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalCorrectionDataSettingsProxy_resetCorrectionData")]
        public static extern void ILinkParameterExternalCorrectionDataSettingsProxy_resetCorrectionData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalCorrectionDataSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterExternalCorrectionDataSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_getBaudRate")]
        public static extern int ILinkParameterExternalRadioSettingsProxy_getBaudRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_getDataBits")]
        public static extern int ILinkParameterExternalRadioSettingsProxy_getDataBits(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_getParity")]
        public static extern int ILinkParameterExternalRadioSettingsProxy_getParity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_getPort")]
        public static extern int ILinkParameterExternalRadioSettingsProxy_getPort(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_getStopBits")]
        public static extern int ILinkParameterExternalRadioSettingsProxy_getStopBits(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_scanForChannels")]
        public static extern IntPtr ILinkParameterExternalRadioSettingsProxy_scanForChannels(HandleRef jarg1, int jarg2, int jarg3, int jarg4, int jarg5, int jarg6);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_setBaudRate")]
        public static extern void ILinkParameterExternalRadioSettingsProxy_setBaudRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_setDataBits")]
        public static extern void ILinkParameterExternalRadioSettingsProxy_setDataBits(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_setParity")]
        public static extern void ILinkParameterExternalRadioSettingsProxy_setParity(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_setPort")]
        public static extern void ILinkParameterExternalRadioSettingsProxy_setPort(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_setStopBits")]
        public static extern void ILinkParameterExternalRadioSettingsProxy_setStopBits(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterExternalRadioSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterExternalRadioSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalBluetoothSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterInternalBluetoothSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalInternetSettingsProxy_getAPN")]
        public static extern string ILinkParameterInternalInternetSettingsProxy_getAPN(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalInternetSettingsProxy_getPassword")]
        public static extern string ILinkParameterInternalInternetSettingsProxy_getPassword(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalInternetSettingsProxy_getPIN")]
        public static extern string ILinkParameterInternalInternetSettingsProxy_getPIN(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalInternetSettingsProxy_getUser")]
        public static extern string ILinkParameterInternalInternetSettingsProxy_getUser(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalInternetSettingsProxy_setAPN")]
        public static extern void ILinkParameterInternalInternetSettingsProxy_setAPN(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalInternetSettingsProxy_setPassword")]
        public static extern void ILinkParameterInternalInternetSettingsProxy_setPassword(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalInternetSettingsProxy_setPIN")]
        public static extern void ILinkParameterInternalInternetSettingsProxy_setPIN(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalInternetSettingsProxy_setUser")]
        public static extern void ILinkParameterInternalInternetSettingsProxy_setUser(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalInternetSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterInternalInternetSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalModemSettingsProxy_getPin")]
        public static extern string ILinkParameterInternalModemSettingsProxy_getPin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalModemSettingsProxy_setPin")]
        public static extern void ILinkParameterInternalModemSettingsProxy_setPin(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalModemSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterInternalModemSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalRadioSettingsProxy_getChannelID")]
        public static extern int ILinkParameterInternalRadioSettingsProxy_getChannelID(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalRadioSettingsProxy_scanForChannels")]
        public static extern IntPtr ILinkParameterInternalRadioSettingsProxy_scanForChannels(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalRadioSettingsProxy_setChannelID")]
        public static extern void ILinkParameterInternalRadioSettingsProxy_setChannelID(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterInternalRadioSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterInternalRadioSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterProxy_getType")]
        public static extern int ILinkParameterProxy_getType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterRadioSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterRadioSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterRTXSatelliteSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterRTXSatelliteSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILinkParameterSatelliteSettingsProxy_SWIGUpcast")]
        public static extern IntPtr ILinkParameterSatelliteSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogAchievedBaselineLengthProxy_getAchievedBaselineLength")]
        public static extern double ILogAchievedBaselineLengthProxy_getAchievedBaselineLength(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogAchievedBaselineLengthProxy_setAchievedBaselineLength")]
        public static extern void ILogAchievedBaselineLengthProxy_setAchievedBaselineLength(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogAchievedBaselineLengthProxy_SWIGUpcast")]
        public static extern IntPtr ILogAchievedBaselineLengthProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogAntennaHeightParameterProxy_getHeightConfiguration")]
        public static extern IntPtr ILogAntennaHeightParameterProxy_getHeightConfiguration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogAntennaHeightParameterProxy_setHeightConfiguration")]
        public static extern void ILogAntennaHeightParameterProxy_setHeightConfiguration(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogAntennaHeightParameterProxy_SWIGUpcast")]
        public static extern IntPtr ILogAntennaHeightParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogAntennaHeightProxy_getHeightConfiguration")]
        public static extern IntPtr ILogAntennaHeightProxy_getHeightConfiguration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogAntennaHeightProxy_SWIGUpcast")]
        public static extern IntPtr ILogAntennaHeightProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogAntennaProxy_getAntenna")]
        public static extern IntPtr ILogAntennaProxy_getAntenna(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogAntennaProxy_SWIGUpcast")]
        public static extern IntPtr ILogAntennaProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogDiagnosticParameterProxy_getCorrections")]
        public static extern bool ILogDiagnosticParameterProxy_getCorrections(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogDiagnosticParameterProxy_getDiagnostics")]
        public static extern bool ILogDiagnosticParameterProxy_getDiagnostics(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogDiagnosticParameterProxy_getPositionInterval")]
        public static extern double ILogDiagnosticParameterProxy_getPositionInterval(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogDiagnosticParameterProxy_setCorrections")]
        public static extern void ILogDiagnosticParameterProxy_setCorrections(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogDiagnosticParameterProxy_setDiagnostics")]
        public static extern void ILogDiagnosticParameterProxy_setDiagnostics(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogDiagnosticParameterProxy_setPositionInterval")]
        public static extern void ILogDiagnosticParameterProxy_setPositionInterval(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogDiagnosticParameterProxy_SWIGUpcast")]
        public static extern IntPtr ILogDiagnosticParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogDurationParameterProxy_getDuration")]
        public static extern uint ILogDurationParameterProxy_getDuration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogDurationParameterProxy_setDuration")]
        public static extern void ILogDurationParameterProxy_setDuration(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogDurationParameterProxy_SWIGUpcast")]
        public static extern IntPtr ILogDurationParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogElevationMaskProxy_getElevationMask")]
        public static extern double ILogElevationMaskProxy_getElevationMask(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogElevationMaskProxy_SWIGUpcast")]
        public static extern IntPtr ILogElevationMaskProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFastStaticTimeParameterProxy_getTime4SV")]
        public static extern uint ILogFastStaticTimeParameterProxy_getTime4SV(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFastStaticTimeParameterProxy_getTime5SV")]
        public static extern uint ILogFastStaticTimeParameterProxy_getTime5SV(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFastStaticTimeParameterProxy_getTime6SV")]
        public static extern uint ILogFastStaticTimeParameterProxy_getTime6SV(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFastStaticTimeParameterProxy_setTime4SV")]
        public static extern void ILogFastStaticTimeParameterProxy_setTime4SV(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFastStaticTimeParameterProxy_setTime5SV")]
        public static extern void ILogFastStaticTimeParameterProxy_setTime5SV(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFastStaticTimeParameterProxy_setTime6SV")]
        public static extern void ILogFastStaticTimeParameterProxy_setTime6SV(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFastStaticTimeParameterProxy_SWIGUpcast")]
        public static extern IntPtr ILogFastStaticTimeParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFileInfoProxy_getReceiverFileInfo")]
        public static extern IntPtr ILogFileInfoProxy_getReceiverFileInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFileInfoProxy_SWIGUpcast")]
        public static extern IntPtr ILogFileInfoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFileParameterProxy_getFileName")]
        public static extern string ILogFileParameterProxy_getFileName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFileParameterProxy_getFilePath")]
        public static extern string ILogFileParameterProxy_getFilePath(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFileParameterProxy_setFileName")]
        public static extern void ILogFileParameterProxy_setFileName(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFileParameterProxy_setFilePath")]
        public static extern void ILogFileParameterProxy_setFilePath(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogFileParameterProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr ILogFileParameterProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_clone")]
        public static extern IntPtr ILogInfoProxy_clone(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getAvailableMemory")]
        public static extern IntPtr ILogInfoProxy_getAvailableMemory(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogAchievedBaselineLength")]
        public static extern IntPtr ILogInfoProxy_getLogAchievedBaselineLength(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogAntenna")]
        public static extern IntPtr ILogInfoProxy_getLogAntenna(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogAntennaHeight")]
        public static extern IntPtr ILogInfoProxy_getLogAntennaHeight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogElevationMask")]
        public static extern IntPtr ILogInfoProxy_getLogElevationMask(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogFileInfo")]
        public static extern IntPtr ILogInfoProxy_getLogFileInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLoggingInfoType")]
        public static extern int ILogInfoProxy_getLoggingInfoType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogInterval")]
        public static extern IntPtr ILogInfoProxy_getLogInterval(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogPointName")]
        public static extern IntPtr ILogInfoProxy_getLogPointName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogPostProcessingAssessment")]
        public static extern IntPtr ILogInfoProxy_getLogPostProcessingAssessment(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogSessionName")]
        public static extern IntPtr ILogInfoProxy_getLogSessionName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogSessionState")]
        public static extern IntPtr ILogInfoProxy_getLogSessionState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogStartTime")]
        public static extern IntPtr ILogInfoProxy_getLogStartTime(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogState")]
        public static extern IntPtr ILogInfoProxy_getLogState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogStaticEpochs")]
        public static extern IntPtr ILogInfoProxy_getLogStaticEpochs(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogSurveyMode")]
        public static extern IntPtr ILogInfoProxy_getLogSurveyMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogSurveyMotionState")]
        public static extern IntPtr ILogInfoProxy_getLogSurveyMotionState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogSurveyType")]
        public static extern IntPtr ILogInfoProxy_getLogSurveyType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogTime")]
        public static extern IntPtr ILogInfoProxy_getLogTime(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogTimeFastStatic")]
        public static extern IntPtr ILogInfoProxy_getLogTimeFastStatic(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogInfoProxy_getLogTimeToGo")]
        public static extern IntPtr ILogInfoProxy_getLogTimeToGo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogIntervalParameterProxy_getInterval")]
        public static extern double ILogIntervalParameterProxy_getInterval(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogIntervalParameterProxy_setInterval")]
        public static extern void ILogIntervalParameterProxy_setInterval(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogIntervalParameterProxy_SWIGUpcast")]
        public static extern IntPtr ILogIntervalParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogIntervalProxy_getInterval")]
        public static extern double ILogIntervalProxy_getInterval(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogIntervalProxy_SWIGUpcast")]
        public static extern IntPtr ILogIntervalProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogAntennaHeightParameter")]
        public static extern IntPtr ILogParameterProxy_getLogAntennaHeightParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogDiagnosticParameter")]
        public static extern IntPtr ILogParameterProxy_getLogDiagnosticParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogDurationParameter")]
        public static extern IntPtr ILogParameterProxy_getLogDurationParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogFastStaticTimeParameter")]
        public static extern IntPtr ILogParameterProxy_getLogFastStaticTimeParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogFileParameter")]
        public static extern IntPtr ILogParameterProxy_getLogFileParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogIntervalParameter")]
        public static extern IntPtr ILogParameterProxy_getLogIntervalParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogParameterType")]
        public static extern int ILogParameterProxy_getLogParameterType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogPointCodeParameter")]
        public static extern IntPtr ILogParameterProxy_getLogPointCodeParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogPointNameParameter")]
        public static extern IntPtr ILogParameterProxy_getLogPointNameParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogPostProcessingAssessmentParameter")]
        public static extern IntPtr ILogParameterProxy_getLogPostProcessingAssessmentParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogParameterProxy_getLogStartTimeParameter")]
        public static extern IntPtr ILogParameterProxy_getLogStartTimeParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPointCodeParameterProxy_getCode")]
        public static extern string ILogPointCodeParameterProxy_getCode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPointCodeParameterProxy_setCode")]
        public static extern void ILogPointCodeParameterProxy_setCode(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPointCodeParameterProxy_SWIGUpcast")]
        public static extern IntPtr ILogPointCodeParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPointNameParameterProxy_getName")]
        public static extern string ILogPointNameParameterProxy_getName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPointNameParameterProxy_setName")]
        public static extern void ILogPointNameParameterProxy_setName(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPointNameParameterProxy_SWIGUpcast")]
        public static extern IntPtr ILogPointNameParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPointNameProxy_getName")]
        public static extern string ILogPointNameProxy_getName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPointNameProxy_SWIGUpcast")]
        public static extern IntPtr ILogPointNameProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPostProcessingAssessmentParameterProxy_getBaseInfo")]
        public static extern IntPtr ILogPostProcessingAssessmentParameterProxy_getBaseInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPostProcessingAssessmentParameterProxy_setBaseInfo")]
        public static extern void ILogPostProcessingAssessmentParameterProxy_setBaseInfo(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPostProcessingAssessmentParameterProxy_SWIGUpcast")]
        public static extern IntPtr ILogPostProcessingAssessmentParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPostProcessingAssessmentProxy_getCarrier")]
        public static extern double ILogPostProcessingAssessmentProxy_getCarrier(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPostProcessingAssessmentProxy_getCode")]
        public static extern double ILogPostProcessingAssessmentProxy_getCode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPostProcessingAssessmentProxy_getCurrentHorizontal")]
        public static extern double ILogPostProcessingAssessmentProxy_getCurrentHorizontal(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPostProcessingAssessmentProxy_getCurrentLoggingDuration")]
        public static extern double ILogPostProcessingAssessmentProxy_getCurrentLoggingDuration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPostProcessingAssessmentProxy_getCurrentVertical")]
        public static extern double ILogPostProcessingAssessmentProxy_getCurrentVertical(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPostProcessingAssessmentProxy_getNumberOfUsedSatellites")]
        public static extern int ILogPostProcessingAssessmentProxy_getNumberOfUsedSatellites(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogPostProcessingAssessmentProxy_SWIGUpcast")]
        public static extern IntPtr ILogPostProcessingAssessmentProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogSessionNameProxy_getName")]
        public static extern string ILogSessionNameProxy_getName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogSessionNameProxy_SWIGUpcast")]
        public static extern IntPtr ILogSessionNameProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogSessionStateProxy_getSessionState")]
        public static extern int ILogSessionStateProxy_getSessionState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogSessionStateProxy_SWIGUpcast")]
        public static extern IntPtr ILogSessionStateProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogStartTimeParameterProxy_getStartTime")]
        public static extern long ILogStartTimeParameterProxy_getStartTime(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogStartTimeParameterProxy_setStartTime")]
        public static extern void ILogStartTimeParameterProxy_setStartTime(HandleRef jarg1, long jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogStartTimeParameterProxy_SWIGUpcast")]
        public static extern IntPtr ILogStartTimeParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogStartTimeProxy_getStartTime")]
        public static extern long ILogStartTimeProxy_getStartTime(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogStartTimeProxy_SWIGUpcast")]
        public static extern IntPtr ILogStartTimeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogStateProxy_getLogActivityState")]
        public static extern int ILogStateProxy_getLogActivityState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogStateProxy_SWIGUpcast")]
        public static extern IntPtr ILogStateProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogStaticEpochsProxy_getEpochs")]
        public static extern uint ILogStaticEpochsProxy_getEpochs(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogStaticEpochsProxy_SWIGUpcast")]
        public static extern IntPtr ILogStaticEpochsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogSurveyModeProxy_getSurveyMode")]
        public static extern int ILogSurveyModeProxy_getSurveyMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogSurveyModeProxy_SWIGUpcast")]
        public static extern IntPtr ILogSurveyModeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogSurveyMotionStateProxy_getSurveyMotionState")]
        public static extern int ILogSurveyMotionStateProxy_getSurveyMotionState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogSurveyMotionStateProxy_SWIGUpcast")]
        public static extern IntPtr ILogSurveyMotionStateProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogSurveyTypeProxy_getSurveyType")]
        public static extern int ILogSurveyTypeProxy_getSurveyType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogSurveyTypeProxy_SWIGUpcast")]
        public static extern IntPtr ILogSurveyTypeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogTimeFastStaticProxy_getTime4SV")]
        public static extern uint ILogTimeFastStaticProxy_getTime4SV(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogTimeFastStaticProxy_getTime5SV")]
        public static extern uint ILogTimeFastStaticProxy_getTime5SV(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogTimeFastStaticProxy_getTime6SV")]
        public static extern uint ILogTimeFastStaticProxy_getTime6SV(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogTimeProxy_getTime")]
        public static extern uint ILogTimeProxy_getTime(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILogTimeToGoProxy_getTime")]
        public static extern int ILogTimeToGoProxy_getTime(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ILongSensorPropertyGNSS_getValue")]
        public static extern long ILongSensorPropertyGNSS_getValue(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IMagneticDisturbanceObservationProxy_getMagneticDirectionDisturbance")]
        public static extern double IMagneticDisturbanceObservationProxy_getMagneticDirectionDisturbance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IMagneticDisturbanceObservationProxy_getMagneticStrengthDisturbance")]
        public static extern double IMagneticDisturbanceObservationProxy_getMagneticStrengthDisturbance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IMechanicalMisalignmentCalibrationProxy_getMechanicalMisalignmentCalibration")]
        public static extern IntPtr IMechanicalMisalignmentCalibrationProxy_getMechanicalMisalignmentCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IMechanicalMisalignmentCalibrationResetProxy_getMechanicalMisalignmentCalibrationReset")]
        public static extern IntPtr IMechanicalMisalignmentCalibrationResetProxy_getMechanicalMisalignmentCalibrationReset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IMotionStateObservationProxy_getState")]
        public static extern int IMotionStateObservationProxy_getState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IMountPointRequestCallbackProxy_director_connect")]
        public static extern void IMountPointRequestCallbackProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IMountPointRequestCallbackProxy.SwigDelegateIMountPointRequestCallbackProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IMountPointRequestCallbackProxy_selectMountPointList")]
        public static extern string IMountPointRequestCallbackProxy_selectMountPointList(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationImuDataProxy_GetPitch")]
        public static extern double InertialNavigationImuDataProxy_GetPitch(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationImuDataProxy_GetRoll")]
        public static extern double InertialNavigationImuDataProxy_GetRoll(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationImuDataProxy_GetTilt")]
        public static extern double InertialNavigationImuDataProxy_GetTilt(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationImuDataProxy_GetTiltDistance")]
        public static extern double InertialNavigationImuDataProxy_GetTiltDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationImuDataProxy_GetTiltX")]
        public static extern double InertialNavigationImuDataProxy_GetTiltX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationImuDataProxy_GetTiltY")]
        public static extern double InertialNavigationImuDataProxy_GetTiltY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationImuDataProxy_GetYaw")]
        public static extern double InertialNavigationImuDataProxy_GetYaw(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationImuDataUpdateProxy_getInertialNavigationImuData")]
        public static extern IntPtr InertialNavigationImuDataUpdateProxy_getInertialNavigationImuData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationImuStateUpdateProxy_getInertialNavigationImuState")]
        public static extern int InertialNavigationImuStateUpdateProxy_getInertialNavigationImuState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationModeVector_getitem")]
        public static extern int InertialNavigationModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_InertialNavigationModeVector_size")]
        public static extern uint InertialNavigationModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaBluetoothOutputSettingsProxy_SWIGTo")]
        public static extern IntPtr INmeaBluetoothOutputSettingsProxy_SWIGTo(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputListenerProxy_director_connect")]
        public static extern void INmeaOutputListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.INmeaOutputListenerProxy.NmeaOutputCallbackDelegate jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getDevicePort")]
        public static extern int INmeaOutputSettingsProxy_getDevicePort(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getGGAOutputRate")]
        public static extern int INmeaOutputSettingsProxy_getGGAOutputRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getGGKOutputRate")]
        public static extern int INmeaOutputSettingsProxy_getGGKOutputRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getGLLOutputRate")]
        public static extern int INmeaOutputSettingsProxy_getGLLOutputRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getGNSOutputRate")]
        public static extern int INmeaOutputSettingsProxy_getGNSOutputRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getGSAOutputRate")]
        public static extern int INmeaOutputSettingsProxy_getGSAOutputRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getGSTOutputRate")]
        public static extern int INmeaOutputSettingsProxy_getGSTOutputRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getGSVOutputRate")]
        public static extern int INmeaOutputSettingsProxy_getGSVOutputRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getRMCOutputRate")]
        public static extern int INmeaOutputSettingsProxy_getRMCOutputRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getVTGOutputRate")]
        public static extern int INmeaOutputSettingsProxy_getVTGOutputRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_getZDAOutputRate")]
        public static extern int INmeaOutputSettingsProxy_getZDAOutputRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setDevicePort")]
        public static extern void INmeaOutputSettingsProxy_setDevicePort(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setGGAOutputRate")]
        public static extern void INmeaOutputSettingsProxy_setGGAOutputRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setGGKOutputRate")]
        public static extern void INmeaOutputSettingsProxy_setGGKOutputRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setGLLOutputRate")]
        public static extern void INmeaOutputSettingsProxy_setGLLOutputRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setGNSOutputRate")]
        public static extern void INmeaOutputSettingsProxy_setGNSOutputRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setGSAOutputRate")]
        public static extern void INmeaOutputSettingsProxy_setGSAOutputRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setGSTOutputRate")]
        public static extern void INmeaOutputSettingsProxy_setGSTOutputRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setGSVOutputRate")]
        public static extern void INmeaOutputSettingsProxy_setGSVOutputRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setRMCOutputRate")]
        public static extern void INmeaOutputSettingsProxy_setRMCOutputRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setVTGOutputRate")]
        public static extern void INmeaOutputSettingsProxy_setVTGOutputRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaOutputSettingsProxy_setZDAOutputRate")]
        public static extern void INmeaOutputSettingsProxy_setZDAOutputRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaSerialOutputSettingsProxy_getBaudrate")]
        public static extern int INmeaSerialOutputSettingsProxy_getBaudrate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaSerialOutputSettingsProxy_getNmeaSerialOutputSettings")]
        public static extern IntPtr INmeaSerialOutputSettingsProxy_getNmeaSerialOutputSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaSerialOutputSettingsProxy_getParity")]
        public static extern int INmeaSerialOutputSettingsProxy_getParity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaSerialOutputSettingsProxy_setBaudrate")]
        public static extern void INmeaSerialOutputSettingsProxy_setBaudrate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaSerialOutputSettingsProxy_setParity")]
        public static extern void INmeaSerialOutputSettingsProxy_setParity(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INmeaSerialOutputSettingsProxy_SWIGUpcast")]
        public static extern IntPtr INmeaSerialOutputSettingsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IntVectorGNSS_getitem")]
        public static extern int IntVectorGNSS_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IntVectorGNSS_size")]
        public static extern uint IntVectorGNSS_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INumberOfChannelsPropertyProxy_getNumberOfChannelsProperty")]
        public static extern IntPtr INumberOfChannelsPropertyProxy_getNumberOfChannelsProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_INumberOfChannelsPropertyProxy_SWIGUpcast")]
        public static extern IntPtr INumberOfChannelsPropertyProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameter_getPositioningParameterMotionState")]
        public static extern IntPtr IPositioningParameter_getPositioningParameterMotionState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameter_getPositioningParameterRate")]
        public static extern IntPtr IPositioningParameter_getPositioningParameterRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameter_getType")]
        public static extern int IPositioningParameter_getType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameterMotionState_getState")]
        public static extern int IPositioningParameterMotionState_getState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameterMotionState_listSupportedMotionStates")]
        public static extern IntPtr IPositioningParameterMotionState_listSupportedMotionStates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameterMotionState_setState")]
        public static extern void IPositioningParameterMotionState_setState(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameterMotionState_SWIGUpcast")]
        public static extern IntPtr IPositioningParameterMotionState_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameterRate_getRate")]
        public static extern int IPositioningParameterRate_getRate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameterRate_listSupportedPositionRates")]
        public static extern IntPtr IPositioningParameterRate_listSupportedPositionRates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameterRate_setRate")]
        public static extern void IPositioningParameterRate_setRate(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameterRate_SWIGUpcast")]
        public static extern IntPtr IPositioningParameterRate_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameterVector_getitem")]
        public static extern IntPtr IPositioningParameterVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositioningParameterVector_size")]
        public static extern uint IPositioningParameterVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositionListenerProxy_director_connect")]
        public static extern void IPositionListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IPositionListenerProxy.PositionUpdateDelegate jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositionListenerProxy_onPositionUpdate")]
        public static extern void IPositionListenerProxy_onPositionUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositionSigmaObservationProxy_getCovarianceNE")]
        public static extern double IPositionSigmaObservationProxy_getCovarianceNE(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositionSigmaObservationProxy_getOrientation")]
        public static extern double IPositionSigmaObservationProxy_getOrientation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositionSigmaObservationProxy_getSemiMajorAxis")]
        public static extern double IPositionSigmaObservationProxy_getSemiMajorAxis(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositionSigmaObservationProxy_getSemiMinorAxis")]
        public static extern double IPositionSigmaObservationProxy_getSemiMinorAxis(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositionSigmaObservationProxy_getSigmaEast")]
        public static extern double IPositionSigmaObservationProxy_getSigmaEast(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositionSigmaObservationProxy_getSigmaHeight")]
        public static extern double IPositionSigmaObservationProxy_getSigmaHeight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositionSigmaObservationProxy_getSigmaNorth")]
        public static extern double IPositionSigmaObservationProxy_getSigmaNorth(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPositionSigmaObservationProxy_SWIGUpcast")]
        public static extern IntPtr IPositionSigmaObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPrecisionObservationProxy_getHorizontalPrecision")]
        public static extern double IPrecisionObservationProxy_getHorizontalPrecision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPrecisionObservationProxy_getVerticalPrecision")]
        public static extern double IPrecisionObservationProxy_getVerticalPrecision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IPrecisionObservationProxy_SWIGUpcast")]
        public static extern IntPtr IPrecisionObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioChannelProxy_getFrequency")]
        public static extern double IRadioChannelProxy_getFrequency(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioChannelProxy_getId")]
        public static extern int IRadioChannelProxy_getId(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioChannelProxy_getInUse")]
        public static extern bool IRadioChannelProxy_getInUse(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioChannelProxy_setInUse")]
        public static extern void IRadioChannelProxy_setInUse(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationBrimeto_SWIGUpcast")]
        public static extern IntPtr IRadioConfigurationBrimeto_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationOutputPower_getOutputPower")]
        public static extern double IRadioConfigurationOutputPower_getOutputPower(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationOutputPower_isOutputPowerSupported")]
        public static extern bool IRadioConfigurationOutputPower_isOutputPowerSupported(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationOutputPower_listSupportedOutputPowerModes")]
        public static extern IntPtr IRadioConfigurationOutputPower_listSupportedOutputPowerModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationOutputPower_setOutputPower")]
        public static extern void IRadioConfigurationOutputPower_setOutputPower(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationOutputPower_SWIGUpcast")]
        public static extern IntPtr IRadioConfigurationOutputPower_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationPacificCrest_SWIGUpcast")]
        public static extern IntPtr IRadioConfigurationPacificCrest_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationSatel_SWIGUpcast")]
        public static extern IntPtr IRadioConfigurationSatel_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationScrambler_getScramblerOn")]
        public static extern bool IRadioConfigurationScrambler_getScramblerOn(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationScrambler_setScramblerOn")]
        public static extern void IRadioConfigurationScrambler_setScramblerOn(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationScrambler_SWIGUpcast")]
        public static extern IntPtr IRadioConfigurationScrambler_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationSensitivity_getSensitivity")]
        public static extern int IRadioConfigurationSensitivity_getSensitivity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationSensitivity_isSensitivityModeSupported")]
        public static extern bool IRadioConfigurationSensitivity_isSensitivityModeSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationSensitivity_listSupportedSensitivityModes")]
        public static extern IntPtr IRadioConfigurationSensitivity_listSupportedSensitivityModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationSensitivity_setSensitivity")]
        public static extern void IRadioConfigurationSensitivity_setSensitivity(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationSensitivity_SWIGUpcast")]
        public static extern IntPtr IRadioConfigurationSensitivity_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationTransparent_SWIGUpcast")]
        public static extern IntPtr IRadioConfigurationTransparent_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationTransparentFST_SWIGUpcast")]
        public static extern IntPtr IRadioConfigurationTransparentFST_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationTrimMark2ProxySWIGUpcast")]
        public static extern IntPtr IRadioConfigurationTrimMark2ProxySWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationTrimMark3ProxySWIGUpcast")]
        public static extern IntPtr IRadioConfigurationTrimMark3ProxySWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationTrimTalk450SProxySWIGUpcast")]
        public static extern IntPtr IRadioConfigurationTrimTalk450SProxySWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRadioConfigurationTT450S_HWProxySWIGUpcast")]
        public static extern IntPtr IRadioConfigurationTT450S_HWProxySWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRatioAtInitializationObservationProxy_getRatio")]
        public static extern double IRatioAtInitializationObservationProxy_getRatio(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRatioAtInitializationObservationProxySWIGUpcast")]
        public static extern IntPtr IRatioAtInitializationObservationProxySWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReceiverIdPropertyProxy_getReceiverIdProperty")]
        public static extern IntPtr IReceiverIdPropertyProxy_getReceiverIdProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReceiverIdPropertyProxySWIGUpcast")]
        public static extern IntPtr IReceiverIdPropertyProxySWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReferenceStationListenerProxy_director_connect")]
        public static extern void IReferenceStationListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IReferenceStationListenerProxy.SwigDelegateIReferenceStationListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReferenceStationListenerProxy_onReferenceStationUpdate")]
        public static extern void IReferenceStationListenerProxy_onReferenceStationUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReferenceSystemObservationProxy_getReferenceSystem")]
        public static extern IntPtr IReferenceSystemObservationProxy_getReferenceSystem(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReferenceSystemObservationProxy_SWIGUpcast")]
        public static extern IntPtr IReferenceSystemObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReferenceSystemProxy_getEpoch")]
        public static extern double IReferenceSystemProxy_getEpoch(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReferenceSystemProxy_getGlobalEpsgId")]
        public static extern int IReferenceSystemProxy_getGlobalEpsgId(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReferenceSystemProxy_getId")]
        public static extern int IReferenceSystemProxy_getId(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReferenceSystemProxy_getISOId")]
        public static extern int IReferenceSystemProxy_getISOId(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReferenceSystemProxy_getName")]
        public static extern string IReferenceSystemProxy_getName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IReferenceSystemProxy_getTectonicPlate")]
        public static extern int IReferenceSystemProxy_getTectonicPlate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRMSObservationProxy_getRMS")]
        public static extern double IRMSObservationProxy_getRMS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRMSObservationProxy_SWIGUpcast")]
        public static extern IntPtr IRMSObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeature_getRTKFeaturePPP")]
        public static extern IntPtr IRTKFeature_getRTKFeaturePPP(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeature_getRTKFeatureUserIdentification")]
        public static extern IntPtr IRTKFeature_getRTKFeatureUserIdentification(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeature_getType")]
        public static extern int IRTKFeature_getType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeaturePPP_getName")]
        public static extern string IRTKFeaturePPP_getName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeaturePPP_setName")]
        public static extern void IRTKFeaturePPP_setName(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeaturePPP_SWIGUpcast")]
        public static extern IntPtr IRTKFeaturePPP_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeatureUserIdentification_getUserId")]
        public static extern string IRTKFeatureUserIdentification_getUserId(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeatureUserIdentification_setUserId")]
        public static extern void IRTKFeatureUserIdentification_setUserId(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeatureUserIdentification_SWIGUpcast")]
        public static extern IntPtr IRTKFeatureUserIdentification_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeatureVector_getitem")]
        public static extern IntPtr IRTKFeatureVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeatureVector_size")]
        public static extern uint IRTKFeatureVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKFeatureXFill_SWIGUpcast")]
        public static extern IntPtr IRTKFeatureXFill_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKProgressObservation_getRTKProgressStatus")]
        public static extern int IRTKProgressObservation_getRTKProgressStatus(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKProgressObservation_SWIGUpcast")]
        public static extern IntPtr IRTKProgressObservation_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKStatusObservation_getRTKErrorStatus")]
        public static extern int IRTKStatusObservation_getRTKErrorStatus(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTKStatusObservation_SWIGUpcast")]
        public static extern IntPtr IRTKStatusObservation_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTXInitializationStateListenerProxy_director_connect")]
        public static extern void IRTXInitializationStateListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IRTXInitializationStateListenerProxy.SwigDelegateIRTXInitializationStateListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTXInitializationStateListenerProxy_onRTXInitializationStateUpdate")]
        public static extern void IRTXInitializationStateListenerProxy_onRTXInitializationStateUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTXPositionTypeObservationProxy_getRTXPositionType")]
        public static extern int IRTXPositionTypeObservationProxy_getRTXPositionType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTXPositionTypeObservationProxy_SWIGUpcast")]
        public static extern IntPtr IRTXPositionTypeObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTXVelocityObservationProxy_getX")]
        public static extern double IRTXVelocityObservationProxy_getX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTXVelocityObservationProxy_getY")]
        public static extern double IRTXVelocityObservationProxy_getY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTXVelocityObservationProxy_getZ")]
        public static extern double IRTXVelocityObservationProxy_getZ(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IRTXVelocityObservationProxy_SWIGUpcast")]
        public static extern IntPtr IRTXVelocityObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterMinElevationProxy_getMinElevation")]
        public static extern double ISatelliteMaskParameterMinElevationProxy_getMinElevation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterMinElevationProxy_getMinElevationMaximum")]
        public static extern double ISatelliteMaskParameterMinElevationProxy_getMinElevationMaximum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterMinElevationProxy_getMinElevationMinimum")]
        public static extern double ISatelliteMaskParameterMinElevationProxy_getMinElevationMinimum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterMinElevationProxy_setMinElevation")]
        public static extern void ISatelliteMaskParameterMinElevationProxy_setMinElevation(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterMinElevationProxy_SWIGUpcast")]
        public static extern IntPtr ISatelliteMaskParameterMinElevationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getSatelliteMaskParameterMinElevation")]
        public static extern IntPtr ISatelliteMaskParameterProxy_getSatelliteMaskParameterMinElevation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackBeiDou")]
        public static extern IntPtr ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackBeiDou(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackGalileo")]
        public static extern IntPtr ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackGalileo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackGLONASS")]
        public static extern IntPtr ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackGLONASS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackGPS")]
        public static extern IntPtr ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackGPS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackIRNSS")]
        public static extern IntPtr ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackIRNSS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackL2C")]
        public static extern IntPtr ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackL2C(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackL5")]
        public static extern IntPtr ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackL5(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackQZSS")]
        public static extern IntPtr ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackQZSS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackSBAS")]
        public static extern IntPtr ISatelliteMaskParameterProxy_getSatelliteMaskParameterTrackSBAS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterProxy_getType")]
        public static extern int ISatelliteMaskParameterProxy_getType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackBeiDouProxy_getTrackBeiDou")]
        public static extern bool ISatelliteMaskParameterTrackBeiDouProxy_getTrackBeiDou(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackBeiDouProxy_setTrackBeiDou")]
        public static extern void ISatelliteMaskParameterTrackBeiDouProxy_setTrackBeiDou(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackBeiDouProxy_SWIGUpcast")]
        public static extern IntPtr ISatelliteMaskParameterTrackBeiDouProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackGalileoProxy_getTrackGalileo")]
        public static extern bool ISatelliteMaskParameterTrackGalileoProxy_getTrackGalileo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackGalileoProxy_setTrackGalileo")]
        public static extern void ISatelliteMaskParameterTrackGalileoProxy_setTrackGalileo(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackGalileoProxy_SWIGUpcast")]
        public static extern IntPtr ISatelliteMaskParameterTrackGalileoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackGLONASSProxy_getTrackGLONASS")]
        public static extern bool ISatelliteMaskParameterTrackGLONASSProxy_getTrackGLONASS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackGLONASSProxy_setTrackGLONASS")]
        public static extern void ISatelliteMaskParameterTrackGLONASSProxy_setTrackGLONASS(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackGLONASSProxy_SWIGUpcast")]
        public static extern IntPtr ISatelliteMaskParameterTrackGLONASSProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackGPSProxy_getTrackGPS")]
        public static extern bool ISatelliteMaskParameterTrackGPSProxy_getTrackGPS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackGPSProxy_setTrackGPS")]
        public static extern void ISatelliteMaskParameterTrackGPSProxy_setTrackGPS(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackGPSProxy_SWIGUpcast")]
        public static extern IntPtr ISatelliteMaskParameterTrackGPSProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackIRNSSProxy_getTrackIRNSS")]
        public static extern bool ISatelliteMaskParameterTrackIRNSSProxy_getTrackIRNSS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackIRNSSProxy_setTrackIRNSS")]
        public static extern void ISatelliteMaskParameterTrackIRNSSProxy_setTrackIRNSS(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackIRNSSProxy_SWIGUpcast")]
        public static extern IntPtr ISatelliteMaskParameterTrackIRNSSProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackL2CProxy_getTrackL2C")]
        public static extern bool ISatelliteMaskParameterTrackL2CProxy_getTrackL2C(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackL2CProxy_setTrackL2C")]
        public static extern void ISatelliteMaskParameterTrackL2CProxy_setTrackL2C(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackL2CProxy_SWIGUpcast")]
        public static extern IntPtr ISatelliteMaskParameterTrackL2CProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackL5Proxy_getTrackL5")]
        public static extern bool ISatelliteMaskParameterTrackL5Proxy_getTrackL5(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackL5Proxy_setTrackL5")]
        public static extern void ISatelliteMaskParameterTrackL5Proxy_setTrackL5(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackL5Proxy_SWIGUpcast")]
        public static extern IntPtr ISatelliteMaskParameterTrackL5Proxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackQZSSProxy_getTrackQZSS")]
        public static extern bool ISatelliteMaskParameterTrackQZSSProxy_getTrackQZSS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackQZSSProxy_setTrackQZSS")]
        public static extern void ISatelliteMaskParameterTrackQZSSProxy_setTrackQZSS(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackQZSSProxy_SWIGUpcast")]
        public static extern IntPtr ISatelliteMaskParameterTrackQZSSProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackSBASProxy_getTrackSBAS")]
        public static extern bool ISatelliteMaskParameterTrackSBASProxy_getTrackSBAS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackSBASProxy_setTrackSBAS")]
        public static extern void ISatelliteMaskParameterTrackSBASProxy_setTrackSBAS(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterTrackSBASProxy_SWIGUpcast")]
        public static extern IntPtr ISatelliteMaskParameterTrackSBASProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterVector_Add")]
        public static extern void ISatelliteMaskParameterVector_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterVector_Clear")]
        public static extern void ISatelliteMaskParameterVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterVector_getitem")]
        public static extern IntPtr ISatelliteMaskParameterVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISatelliteMaskParameterVector_size")]
        public static extern uint ISatelliteMaskParameterVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IStaticSingleSurveyLogSession_SWIGUpcast")]
        public static extern IntPtr IStaticSingleSurveyLogSession_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_addLogInfoListener")]
        public static extern void ISurveyLogSessionProxy_addLogInfoListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_createSessionLogParameter")]
        public static extern IntPtr ISurveyLogSessionProxy_createSessionLogParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_getCurrentLogSettings")]
        public static extern IntPtr ISurveyLogSessionProxy_getCurrentLogSettings(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_getFastStaticSurveyLogSession")]
        public static extern IntPtr ISurveyLogSessionProxy_getFastStaticSurveyLogSession(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_getLogFileInfo")]
        public static extern IntPtr ISurveyLogSessionProxy_getLogFileInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_getScheduledStaticSingleSurveyLogSession")]
        public static extern IntPtr ISurveyLogSessionProxy_getScheduledStaticSingleSurveyLogSession(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_getStaticSingleSurveyLogSession")]
        public static extern IntPtr ISurveyLogSessionProxy_getStaticSingleSurveyLogSession(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_getSurveyLogSessionType")]
        public static extern int ISurveyLogSessionProxy_getSurveyLogSessionType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_isSupportedSessionLogParameterType")]
        public static extern bool ISurveyLogSessionProxy_isSupportedSessionLogParameterType(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_listSupportedSessionLogParameterTypes")]
        public static extern IntPtr ISurveyLogSessionProxy_listSupportedSessionLogParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyLogSessionProxy_removeLogInfoListener")]
        public static extern void ISurveyLogSessionProxy_removeLogInfoListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyStateListenerProxy_director_connect")]
        public static extern void ISurveyStateListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ISurveyStateListenerProxy.SwigDelegateISurveyStateListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ISurveyStateListenerProxy_onSurveyStateChanged")]
        public static extern void ISurveyStateListenerProxy_onSurveyStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ITiltPrecisionObservationProxy_getPitchPrecision")]
        public static extern double ITiltPrecisionObservationProxy_getPitchPrecision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ITiltPrecisionObservationProxy_getRollPrecision")]
        public static extern double ITiltPrecisionObservationProxy_getRollPrecision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ITiltPrecisionObservationProxy_getYawPrecision")]
        public static extern double ITiltPrecisionObservationProxy_getYawPrecision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ITiltPrecisionObservationProxy_SWIGUpcast")]
        public static extern IntPtr ITiltPrecisionObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ITiltValuesListenerProxy_ITiltValuesListenerProxy")]
        public static extern IntPtr ITiltValuesListenerProxy_ITiltValuesListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ITiltValuesListenerProxy_onTiltValuesUpdate")]
        public static extern void ITiltValuesListenerProxy_onTiltValuesUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ITiltValuesListenerProxy_RegisterCallbacks")]
        public static extern void ITiltValuesListenerProxy_RegisterCallbacks(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ITiltValuesListenerProxy.SwigDelegateITiltValuesListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVCVObservationProxy_getUnitVariance")]
        public static extern double IVCVObservationProxy_getUnitVariance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVCVObservationProxy_getVCVxx")]
        public static extern double IVCVObservationProxy_getVCVxx(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVCVObservationProxy_getVCVxy")]
        public static extern double IVCVObservationProxy_getVCVxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVCVObservationProxy_getVCVxz")]
        public static extern double IVCVObservationProxy_getVCVxz(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVCVObservationProxy_getVCVyy")]
        public static extern double IVCVObservationProxy_getVCVyy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVCVObservationProxy_getVCVyz")]
        public static extern double IVCVObservationProxy_getVCVyz(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVCVObservationProxy_getVCVzz")]
        public static extern double IVCVObservationProxy_getVCVzz(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVCVObservationProxy_SWIGUpcast")]
        public static extern IntPtr IVCVObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVelocityObservationProxy_getHeading")]
        public static extern double IVelocityObservationProxy_getHeading(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVelocityObservationProxy_getHorizontal")]
        public static extern double IVelocityObservationProxy_getHorizontal(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVelocityObservationProxy_getVertical")]
        public static extern double IVelocityObservationProxy_getVertical(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IVelocityObservationProxy_SWIGUpcast")]
        public static extern IntPtr IVelocityObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IXFillRTXStateListenerProxy_onXFillRTXStateChanged")]
        public static extern void IXFillRTXStateListenerProxy_onXFillRTXStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IXFillRTXStateListenerProxy_RTXStateChangedCallback")]
        public static extern void IXFillRTXStateListenerProxy_RTXStateChangedCallback(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IXFillRTXStateListenerProxy.RtxStateCallback jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IXFillStateListenerProxy_onXFillStateChanged")]
        public static extern void IXFillStateListenerProxy_onXFillStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_IXFillStateListenerProxy_StateChangedCallback")]
        public static extern void IXFillStateListenerProxy_StateChangedCallback(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IXFillStateListenerProxy.StateCallback jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_jv")]
        public static extern void delete_IRTKConnectionStatusListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_jw")]
        public static extern void IRTKConnectionStatusListenerProxy_onConnectionStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_jx")]
        public static extern IntPtr new_IRTKConnectionStatusListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_jy")]
        public static extern void IRTKConnectionStatusListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IRTKConnectionStatusListenerProxy.SwigDelegateIRTKConnectionStatusListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LinkParameterTypeVector_getitem")]
        public static extern int LinkParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LinkParameterTypeVector_size")]
        public static extern uint LinkParameterTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogInfoContainerProxy_getLogInfoList")]
        public static extern IntPtr LogInfoContainerProxy_getLogInfoList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogInfoContainerVector_getitem")]
        public static extern IntPtr LogInfoContainerVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogInfoContainerVector_size")]
        public static extern uint LogInfoContainerVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogInfoUpdateProxy_getLogInfoContainer")]
        public static extern IntPtr LogInfoUpdateProxy_getLogInfoContainer(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogInfoVector_getitem")]
        public static extern IntPtr LogInfoVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogInfoVector_size")]
        public static extern uint LogInfoVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogParameterTypeVector_getitem")]
        public static extern int LogParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogParameterTypeVector_size")]
        public static extern uint LogParameterTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogSettingsProxy_add")]
        public static extern void LogSettingsProxy_add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogSettingsProxy_getLogParameter")]
        public static extern IntPtr LogSettingsProxy_getLogParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogSettingsProxy_getLogSessionType")]
        public static extern int LogSettingsProxy_getLogSessionType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogSettingsProxy_hasLogParameter")]
        public static extern bool LogSettingsProxy_hasLogParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_LogSettingsProxy_setLogSessionType")]
        public static extern void LogSettingsProxy_setLogSessionType(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_MeasurementMethodVector_getitem")]
        public static extern int MeasurementMethodVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_MeasurementMethodVector_size")]
        public static extern uint MeasurementMethodVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_MotionStateVector_getitem")]
        public static extern int MotionStateVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_MotionStateVector_size")]
        public static extern uint MotionStateVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_MountPointListProxy_getList")]
        public static extern IntPtr MountPointListProxy_getList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_AdvancedBaseData__SWIG_0")]
        public static extern IntPtr new_AdvancedBaseData__SWIG_0(string jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_AdvancedBaseData__SWIG_1")]
        public static extern IntPtr new_AdvancedBaseData__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_AntennaHeightConfiguration")]
        public static extern IntPtr new_AntennaHeightConfiguration(double jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_AntennaTypeVector")]
        public static extern IntPtr new_AntennaTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_BluetoothDevice__SWIG_0")]
        public static extern IntPtr new_BluetoothDevice__SWIG_0(string jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_BluetoothDevice__SWIG_1")]
        public static extern IntPtr new_BluetoothDevice__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_BluetoothDeviceListContainer__SWIG_0")]
        public static extern IntPtr new_BluetoothDeviceListContainer__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_BluetoothDeviceListContainer__SWIG_1")]
        public static extern IntPtr new_BluetoothDeviceListContainer__SWIG_1();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_BluetoothDeviceListContainer__SWIG_2")]
        public static extern IntPtr new_BluetoothDeviceListContainer__SWIG_2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_BluetoothDeviceVector")]
        public static extern IntPtr new_BluetoothDeviceVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_CalibrationAgeInformation")]
        public static extern IntPtr new_CalibrationAgeInformation(long jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_CalibrationAgeInformation__SWIG_1")]
        public static extern IntPtr new_CalibrationAgeInformation__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_CoordinatesProxy")]
        public static extern IntPtr new_CoordinatesProxy(double jarg1, double jarg2, double jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_CorrectionDataFormatVector")]
        public static extern IntPtr new_CorrectionDataFormatVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_CorrectionDataSourceTypeVector")]
        public static extern IntPtr new_CorrectionDataSourceTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_DeleteFilesProgressProxy__SWIG_0")]
        public static extern IntPtr new_DeleteFilesProgressProxy__SWIG_0(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_DialInStatusUpdateProxy")]
        public static extern IntPtr new_DialInStatusUpdateProxy(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_DoubleVectorGNSS")]
        public static extern IntPtr new_DoubleVectorGNSS();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ElectronicBubbleStateUpdateProxy__SWIG_0")]
        public static extern IntPtr new_ElectronicBubbleStateUpdateProxy__SWIG_0(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ElectronicBubbleStateUpdateProxy__SWIG_1")]
        public static extern IntPtr new_ElectronicBubbleStateUpdateProxy__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_FileImportProgressProxy__SWIG_0")]
        public static extern IntPtr new_FileImportProgressProxy__SWIG_0(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_GNSSObservationContainerProxy__SWIG_0")]
        public static extern IntPtr new_GNSSObservationContainerProxy__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_GNSSObservationContainerProxy__SWIG_1")]
        public static extern IntPtr new_GNSSObservationContainerProxy__SWIG_1();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_GNSSObservationContainerProxy__SWIG_2")]
        public static extern IntPtr new_GNSSObservationContainerProxy__SWIG_2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ICorrectionDataReceivedListenerProxy")]
        public static extern IntPtr new_ICorrectionDataReceivedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IDeleteFilesProgressListenerProxy")]
        public static extern IntPtr new_IDeleteFilesProgressListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IDialInStatusListenerProxy")]
        public static extern IntPtr new_IDialInStatusListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IElectronicBubbleStateListenerProxy")]
        public static extern IntPtr new_IElectronicBubbleStateListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IFileImportProgressListenerProxy")]
        public static extern IntPtr new_IFileImportProgressListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IGNSSObservationVector")]
        public static extern IntPtr new_IGNSSObservationVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IInertialNavigationImuDataListenerProxy")]
        public static extern IntPtr new_IInertialNavigationImuDataListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IInertialNavigationImuStateListenerProxy")]
        public static extern IntPtr new_IInertialNavigationImuStateListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ILinkErrorListenerProxy")]
        public static extern IntPtr new_ILinkErrorListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ILogInfoListenerProxy")]
        public static extern IntPtr new_ILogInfoListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IMountPointRequestCallbackProxy")]
        public static extern IntPtr new_IMountPointRequestCallbackProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_InertialNavigationImuDataProxy__SWIG_0")]
        public static extern IntPtr new_InertialNavigationImuDataProxy__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_InertialNavigationImuDataProxy__SWIG_1")]
        public static extern IntPtr new_InertialNavigationImuDataProxy__SWIG_1(double jarg1, double jarg2, double jarg3, double jarg4, double jarg5, double jarg6, double jarg7);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_InertialNavigationImuDataProxy__SWIG_2")]
        public static extern IntPtr new_InertialNavigationImuDataProxy__SWIG_2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_InertialNavigationImuDataUpdateProxy__SWIG_0")]
        public static extern IntPtr new_InertialNavigationImuDataUpdateProxy__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_InertialNavigationImuDataUpdateProxy__SWIG_1")]
        public static extern IntPtr new_InertialNavigationImuDataUpdateProxy__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_InertialNavigationImuStateUpdateProxy__SWIG_0")]
        public static extern IntPtr new_InertialNavigationImuStateUpdateProxy__SWIG_0(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_InertialNavigationImuStateUpdateProxy__SWIG_1")]
        public static extern IntPtr new_InertialNavigationImuStateUpdateProxy__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_InertialNavigationModeVector")]
        public static extern IntPtr new_InertialNavigationModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_INmeaOutputListenerProxy")]
        public static extern IntPtr new_INmeaOutputListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IntVectorGNSS__SWIG_0")]
        public static extern IntPtr new_IntVectorGNSS__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IPositioningParameterVector")]
        public static extern IntPtr new_IPositioningParameterVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IPositionListenerProxy")]
        public static extern IntPtr new_IPositionListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IReferenceStationListenerProxy")]
        public static extern IntPtr new_IReferenceStationListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IRTKFeatureVector")]
        public static extern IntPtr new_IRTKFeatureVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IRTXInitializationStateListenerProxy")]
        public static extern IntPtr new_IRTXInitializationStateListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ISatelliteMaskParameterVector")]
        public static extern IntPtr new_ISatelliteMaskParameterVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ISurveyStateListenerProxy")]
        public static extern IntPtr new_ISurveyStateListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IXFillRTXStateListenerProxy")]
        public static extern IntPtr new_IXFillRTXStateListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_IXFillStateListenerProxy")]
        public static extern IntPtr new_IXFillStateListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_LinkParameterTypeVector")]
        public static extern IntPtr new_LinkParameterTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_LogInfoContainerProxy__SWIG_0")]
        public static extern IntPtr new_LogInfoContainerProxy__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_LogInfoContainerProxy__SWIG_1")]
        public static extern IntPtr new_LogInfoContainerProxy__SWIG_1();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_LogInfoContainerProxy__SWIG_2")]
        public static extern IntPtr new_LogInfoContainerProxy__SWIG_2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_LogInfoContainerVector")]
        public static extern IntPtr new_LogInfoContainerVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_LogInfoUpdateProxy")]
        public static extern IntPtr new_LogInfoUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_LogInfoVector")]
        public static extern IntPtr new_LogInfoVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_LogParameterTypeVector")]
        public static extern IntPtr new_LogParameterTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_LogSettingsProxy")]
        public static extern IntPtr new_LogSettingsProxy(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_MeasurementMethodVector")]
        public static extern IntPtr new_MeasurementMethodVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_MotionStateVector")]
        public static extern IntPtr new_MotionStateVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_MountPointListProxy")]
        public static extern IntPtr new_MountPointListProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_MountPointListProxy__SWIG_1")]
        public static extern IntPtr new_MountPointListProxy__SWIG_1();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_MountPointListProxy__SWIG_2")]
        public static extern IntPtr new_MountPointListProxy__SWIG_2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_NmeaDevicePortVector")]
        public static extern IntPtr new_NmeaDevicePortVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_NmeaOutputProxy")]
        public static extern IntPtr new_NmeaOutputProxy(string jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_PositioningObservationUpdateProxy")]
        public static extern IntPtr new_PositioningObservationUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_PositioningParameterTypeVector")]
        public static extern IntPtr new_PositioningParameterTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_PositioningRateVector")]
        public static extern IntPtr new_PositioningRateVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_PositioningSettingsProxy")]
        public static extern IntPtr new_PositioningSettingsProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_PostProcessingBaseInfoProxy")]
        public static extern IntPtr new_PostProcessingBaseInfoProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_RadioProtocolTypeVector")]
        public static extern IntPtr new_RadioProtocolTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_RadioSensitivityModeVector")]
        public static extern IntPtr new_RadioSensitivityModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ReceiverFileInfoProxy")]
        public static extern IntPtr new_ReceiverFileInfoProxy(string jarg1, uint jarg2, long jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ReceiverFileInfoProxy__SWIG_1")]
        public static extern IntPtr new_ReceiverFileInfoProxy__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ReceiverFileInfoVector")]
        public static extern IntPtr new_ReceiverFileInfoVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ReceiverFileListContainerProxy__SWIG_0")]
        public static extern IntPtr new_ReceiverFileListContainerProxy__SWIG_0(HandleRef jarg1, long jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ReceiverFileListContainerProxy__SWIG_1")]
        public static extern IntPtr new_ReceiverFileListContainerProxy__SWIG_1();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ReceiverFileListContainerProxy__SWIG_2")]
        public static extern IntPtr new_ReceiverFileListContainerProxy__SWIG_2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ReferenceStationProxy__SWIG_0")]
        public static extern IntPtr new_ReferenceStationProxy__SWIG_0(HandleRef jarg1, string jarg2, int jarg3, double jarg4, HandleRef jarg5);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ReferenceStationProxy__SWIG_1")]
        public static extern IntPtr new_ReferenceStationProxy__SWIG_1(HandleRef jarg1, string jarg2, int jarg3, double jarg4);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ReferenceStationProxy__SWIG_2")]
        public static extern IntPtr new_ReferenceStationProxy__SWIG_2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_ReferenceStationUpdateProxy")]
        public static extern IntPtr new_ReferenceStationUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_RTKConnectionStatusUpdateProxy")]
        public static extern IntPtr new_RTKConnectionStatusUpdateProxy(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_RTKFeatureTypeVector")]
        public static extern IntPtr new_RTKFeatureTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_RTXDataStreamVector")]
        public static extern IntPtr new_RTXDataStreamVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_RTXInitializationStateUpdateProxy")]
        public static extern IntPtr new_RTXInitializationStateUpdateProxy(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_SatelliteContainerProxy__SWIG_0")]
        public static extern IntPtr new_SatelliteContainerProxy__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_SatelliteContainerProxy__SWIG_1")]
        public static extern IntPtr new_SatelliteContainerProxy__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_SatelliteContainerProxy__SWIG_2")]
        public static extern IntPtr new_SatelliteContainerProxy__SWIG_2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_SatelliteMaskParameterTypeVector")]
        public static extern IntPtr new_SatelliteMaskParameterTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_SatelliteMaskProxy")]
        public static extern IntPtr new_SatelliteMaskProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_SurveyLogSessionTypeVector")]
        public static extern IntPtr new_SurveyLogSessionTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_SurveySettingsProxy")]
        public static extern IntPtr new_SurveySettingsProxy(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ICorrectionDataSourceProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_XFillRTXStateUpdateProxy")]
        public static extern IntPtr new_XFillRTXStateUpdateProxy(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_new_XFillStateUpdateProxy")]
        public static extern IntPtr new_XFillStateUpdateProxy(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_NmeaDevicePortVector_getitem")]
        public static extern int NmeaDevicePortVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_NmeaDevicePortVector_size")]
        public static extern uint NmeaDevicePortVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_NmeaOutputProxy_getOutput")]
        public static extern string NmeaOutputProxy_getOutput(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_onNmeaOutput")]
        public static extern void onNmeaOutput(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PositioningObservationUpdateProxy_getObservations")]
        public static extern IntPtr PositioningObservationUpdateProxy_getObservations(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PositioningParameterTypeVector_getitem")]
        public static extern int PositioningParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PositioningParameterTypeVector_size")]
        public static extern uint PositioningParameterTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PositioningRateVector_getitem")]
        public static extern int PositioningRateVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PositioningRateVector_size")]
        public static extern uint PositioningRateVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PositioningSettingsProxy_add")]
        public static extern void PositioningSettingsProxy_add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PositioningSettingsProxy_getParameters")]
        public static extern IntPtr PositioningSettingsProxy_getParameters(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PostProcessingBaseInfoProxy_add")]
        public static extern void PostProcessingBaseInfoProxy_add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PostProcessingBaseInfoProxy_getBaselineLength")]
        public static extern double PostProcessingBaseInfoProxy_getBaselineLength(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PostProcessingBaseInfoProxy_getSupportedSatelliteTypes")]
        public static extern IntPtr PostProcessingBaseInfoProxy_getSupportedSatelliteTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PostProcessingBaseInfoProxy_setBaselineLength")]
        public static extern void PostProcessingBaseInfoProxy_setBaselineLength(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_PostProcessingBaseInfoProxy_setSupportedSatelliteTypes")]
        public static extern void PostProcessingBaseInfoProxy_setSupportedSatelliteTypes(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_RadioProtocolTypeVector_getitem")]
        public static extern int RadioProtocolTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_RadioProtocolTypeVector_size")]
        public static extern uint RadioProtocolTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_RadioSensitivityModeVector_getitem")]
        public static extern int RadioSensitivityModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_RadioSensitivityModeVector_size")]
        public static extern uint RadioSensitivityModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileInfoProxy_clone")]
        public static extern IntPtr ReceiverFileInfoProxy_clone(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileInfoProxy_getCreated")]
        public static extern long ReceiverFileInfoProxy_getCreated(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileInfoProxy_getFileName")]
        public static extern string ReceiverFileInfoProxy_getFileName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileInfoProxy_getSize")]
        public static extern uint ReceiverFileInfoProxy_getSize(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileInfoProxy_setCreated")]
        public static extern void ReceiverFileInfoProxy_setCreated(HandleRef jarg1, long jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileInfoProxy_setFileName")]
        public static extern void ReceiverFileInfoProxy_setFileName(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileInfoProxy_setSize")]
        public static extern void ReceiverFileInfoProxy_setSize(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileInfoVector_getitem")]
        public static extern IntPtr ReceiverFileInfoVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileInfoVector_size")]
        public static extern uint ReceiverFileInfoVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileListContainerProxy_addReceiverFileInfo")]
        public static extern void ReceiverFileListContainerProxy_addReceiverFileInfo(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileListContainerProxy_clearReceiverFileList")]
        public static extern void ReceiverFileListContainerProxy_clearReceiverFileList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileListContainerProxy_getAvailableMemory")]
        public static extern long ReceiverFileListContainerProxy_getAvailableMemory(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileListContainerProxy_getList")]
        public static extern IntPtr ReceiverFileListContainerProxy_getList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReceiverFileListContainerProxy_setAvailableMemory")]
        public static extern void ReceiverFileListContainerProxy_setAvailableMemory(HandleRef jarg1, long jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReferenceStationProxy_getAdvancedBaseData")]
        public static extern IntPtr ReferenceStationProxy_getAdvancedBaseData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReferenceStationProxy_getAntennaHeight")]
        public static extern double ReferenceStationProxy_getAntennaHeight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReferenceStationProxy_getCoordinates")]
        public static extern IntPtr ReferenceStationProxy_getCoordinates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReferenceStationProxy_getID")]
        public static extern int ReferenceStationProxy_getID(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReferenceStationProxy_getName")]
        public static extern string ReferenceStationProxy_getName(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReferenceStationProxy_hasAdvancedBaseData")]
        public static extern bool ReferenceStationProxy_hasAdvancedBaseData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ReferenceStationUpdateProxy_getReferenceStation")]
        public static extern IntPtr ReferenceStationUpdateProxy_getReferenceStation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_RTKConnectionStatusUpdateProxy_getStatus")]
        public static extern int RTKConnectionStatusUpdateProxy_getStatus(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_RTKFeatureTypeVector_getitem")]
        public static extern int RTKFeatureTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_RTKFeatureTypeVector_size")]
        public static extern uint RTKFeatureTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_RTXDataStreamVector_getitem")]
        public static extern int RTXDataStreamVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_RTXDataStreamVector_size")]
        public static extern uint RTXDataStreamVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_RTXInitializationStateUpdateProxy_getState")]
        public static extern int RTXInitializationStateUpdateProxy_getState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SatelliteContainerProxy_getSatellites")]
        public static extern IntPtr SatelliteContainerProxy_getSatellites(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SatelliteMaskParameterTypeVector_getitem")]
        public static extern int SatelliteMaskParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SatelliteMaskParameterTypeVector_size")]
        public static extern uint SatelliteMaskParameterTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SatelliteMaskProxy_addParameter")]
        public static extern void SatelliteMaskProxy_addParameter(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SatelliteMaskProxy_getParameters")]
        public static extern IntPtr SatelliteMaskProxy_getParameters(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SurveyLogSessionTypeVector_Add")]
        public static extern void SurveyLogSessionTypeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SurveyLogSessionTypeVector_Clear")]
        public static extern void SurveyLogSessionTypeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SurveyLogSessionTypeVector_getitem")]
        public static extern int SurveyLogSessionTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SurveyLogSessionTypeVector_size")]
        public static extern uint SurveyLogSessionTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SurveySettingsProxy_addRTKFeatures")]
        public static extern void SurveySettingsProxy_addRTKFeatures(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SurveyStateUpdateProxy_getSurveyState")]
        public static extern int SurveyStateUpdateProxy_getSurveyState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SWIGILogInfoListenerProxy_director_connect")]
        public static extern void SWIGILogInfoListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ILogInfoListenerProxy.LogInfoUpdateDelegate jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SWIGILogInfoListenerProxy_onLogInfoUpdate")]
        public static extern void SWIGILogInfoListenerProxy_onLogInfoUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SWIGILogTimeFastStaticProxyUpcast")]
        public static extern IntPtr SWIGILogTimeFastStaticProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SWIGILogTimeProxyUpcast")]
        public static extern IntPtr SWIGILogTimeProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SWIGILogTimeToGoProxyUpcast")]
        public static extern IntPtr SWIGILogTimeToGoProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SWIGILongSensorPropertyGNSSUpcast")]
        public static extern IntPtr SWIGILongSensorPropertyGNSSUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SWIGIMagneticDisturbanceObservationProxyUpcast")]
        public static extern IntPtr SWIGIMagneticDisturbanceObservationProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SWIGIMechanicalMisalignmentCalibrationProxyUpcast")]
        public static extern IntPtr SWIGIMechanicalMisalignmentCalibrationProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SWIGIMechanicalMisalignmentCalibrationResetProxyUpcast")]
        public static extern IntPtr SWIGIMechanicalMisalignmentCalibrationResetProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_SWIGIMotionStateObservationProxyUpcast")]
        public static extern IntPtr SWIGIMotionStateObservationProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_TiltValuesProxy_getX")]
        public static extern double TiltValuesProxy_getX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_TiltValuesProxy_getY")]
        public static extern double TiltValuesProxy_getY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_TiltValuesUpdateProxy_getTiltValues")]
        public static extern IntPtr TiltValuesUpdateProxy_getTiltValues(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_va")]
        public static extern void delete_IRTCMOnlineMivimextionListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_vb")]
        public static extern void IRTCMOnlineMivimextionListenerProxy_onDatumRtcmParametersUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_vc")]
        public static extern void IRTCMOnlineMivimextionListenerProxy_onDatumRtcmGridResidualsUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_vd")]
        public static extern IntPtr new_IRTCMOnlineMivimextionListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_ve")]
        public static extern void IRTCMOnlineMivimextionListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IRTCMOnlineMivimextionListenerProxy.SwigDelegateIRTCMOnlineMivimextionListenerProxy_0 jarg2, global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IRTCMOnlineMivimextionListenerProxy.SwigDelegateIRTCMOnlineMivimextionListenerProxy_1 jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_XFillRTXStateUpdateProxy_getState")]
        public static extern int XFillRTXStateUpdateProxy_getState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.GNSS.dll", EntryPoint="CSharp_BrimetoBrasatecGnss_XFillStateUpdateProxy_getState")]
        public static extern int XFillStateUpdateProxy_getState(HandleRef jarg1);

}

}
