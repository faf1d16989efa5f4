namespace Metadata
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The P/Invoke module of the scanner wrapper (native library Brimeto.Brasatec.CSWrapped.Scanner):
    /// one entry per native function, plus the per-thread slot that carries a native error back to
    /// the wrapper, which throws it once the call has returned.
    /// </summary>
    internal class NativeScanner
    {
        /// <summary>
        /// Registers the exception callbacks of the common wrapper's WrapperModuleExceptions with this
        /// module's native library.
        /// </summary>
        protected class ExceptionCallbacks : Brimeto.Brasatec.DriverProxy.Common.Wrapper.WrapperModuleExceptions<NativeScanner>
        {
            [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint = "SWIGRegisterExceptionCallbacks_BrimetoBrasatecScanner")]
            public static extern void SWIGRegisterExceptionCallbacks_BrimetoBrasatecScanner(ExceptionHandler applicationDelegate, ExceptionHandler invalidOperationDelegate, ExceptionHandler ioDelegate, ExceptionHandler systemExceptionDelegate);

            [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint = "SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecScanner")]
            public static extern void SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecScanner(ArgumentExceptionHandler argumentDelegate, ArgumentExceptionHandler argumentNullDelegate, ArgumentExceptionHandler argumentOutOfRangeDelegate);

            static ExceptionCallbacks()
            {
                SWIGRegisterExceptionCallbacks_BrimetoBrasatecScanner(applicationDelegate, invalidOperationDelegate, ioDelegate, systemDelegate);
                SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecScanner(argumentDelegate, argumentNullDelegate, argumentOutOfRangeDelegate);
            }
        }

        protected static ExceptionCallbacks exceptionCallbacks = new ExceptionCallbacks();

        /// <summary>
        /// Holds one exception per thread, raised by a native callback and thrown by the wrapper
        /// once the native call returns (this module's slot in the common wrapper's WrapperModuleExceptions).
        /// </summary>
        public class PendingExceptionState : Brimeto.Brasatec.DriverProxy.Common.Wrapper.WrapperModuleExceptions<NativeScanner>
        {
        }

        /// <summary>
        /// Ties this module to the common wrapper's exception helper, so errors of the native
        /// driver layer raised during a scanner call land in this module's pending slot.
        /// </summary>
        private class ModuleCallbacks
        {
            private static object moduleIdentifier = new object();

            [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint = "SetModuleTypeIdentifier_BrimetoBrasatecScanner")]
            public static extern void SetModuleTypeIdentifier_BrimetoBrasatecScanner(int identifier);

            static ModuleCallbacks()
            {
                Brimeto.Brasatec.DriverProxy.Common.Wrapper.BrimetoBrasatecCommonPINVOKE.BrasatecExceptionHelper.AddExceptionSetter(moduleIdentifier.GetHashCode(), new Brimeto.Brasatec.DriverProxy.Common.Wrapper.BrimetoBrasatecCommonPINVOKE.BrasatecExceptionHelper.BrasatecExceptionSetDelegate(PendingExceptionState.SetPendingException));
                SetModuleTypeIdentifier_BrimetoBrasatecScanner(moduleIdentifier.GetHashCode());
            }
        }

        private static ModuleCallbacks moduleCallbacks = new ModuleCallbacks();

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyAddScanDataListener")]
        public static extern void BrasatecScannerProxyAddScanDataListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyAddScanProgressListener")]
        public static extern void BrasatecScannerProxyAddScanProgressListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyAddScanStateListener")]
        public static extern void BrasatecScannerProxyAddScanStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyCreateScanParameter")]
        public static extern IntPtr BrasatecScannerProxyCreateScanParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyGetBrasatecScanner")]
        public static extern IntPtr BrasatecScannerProxyGetBrasatecScanner(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyGetScanningState")]
        public static extern int BrasatecScannerProxyGetScanningState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyRemoveScanDataListener")]
        public static extern void BrasatecScannerProxyRemoveScanDataListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyRemoveScanProgressListener")]
        public static extern void BrasatecScannerProxyRemoveScanProgressListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyRemoveScanStateListener")]
        public static extern void BrasatecScannerProxyRemoveScanStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyResumeScan")]
        public static extern void BrasatecScannerProxyResumeScan(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyStartScan")]
        public static extern void BrasatecScannerProxyStartScan(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyStopScan")]
        public static extern void BrasatecScannerProxyStopScan(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxySuspendScan")]
        public static extern void BrasatecScannerProxySuspendScan(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_BrasatecScannerProxyUpcast")]
        public static extern IntPtr BrasatecScannerProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_Cartesian3DPointAndLuminanceProxyUpcast")]
        public static extern IntPtr Cartesian3DPointAndLuminanceProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_Cartesian3DPointLuminanceRgbProxyUpcast")]
        public static extern IntPtr Cartesian3DPointLuminanceRgbProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_delete_IResolutionPresetProxy")]
        public static extern void delete_IResolutionPresetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_delete_IResolutionSpatialProxy")]
        public static extern void delete_IResolutionSpatialProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_delete_IResolutionSpeedProxy")]
        public static extern void delete_IResolutionSpeedProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_delete_IResolutionTimeBasedProxy")]
        public static extern void delete_IResolutionTimeBasedProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_delete_PointFormatTypeVector")]
        public static extern void delete_PointFormatTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_delete_PresetTypeVector")]
        public static extern void delete_PresetTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_delete_ResolutionTypeVector")]
        public static extern void delete_ResolutionTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_delete_ScanDataUpdateProxy")]
        public static extern void delete_ScanDataUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_delete_ScanProgressUpdateProxy")]
        public static extern void delete_ScanProgressUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_delete_ScanStateUpdateProxy")]
        public static extern void delete_ScanStateUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteBrasatecScannerProxy")]
        public static extern void DeleteBrasatecScannerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteCartesian3DPointAndLuminanceProxy")]
        public static extern void DeleteCartesian3DPointAndLuminanceProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteCartesian3DPointLuminanceRgbProxy")]
        public static extern void DeleteCartesian3DPointLuminanceRgbProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteFrameTypeVectorScanner")]
        public static extern void DeleteFrameTypeVectorScanner(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteI3DPointVectorScanner")]
        public static extern void DeleteI3DPointVectorScanner(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteResolutionAngularProxy")]
        public static extern void DeleteResolutionAngularProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteScanDataListenerProxy")]
        public static extern void DeleteScanDataListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteScanEstimateProxy")]
        public static extern void DeleteScanEstimateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteScanParameterProxy")]
        public static extern void DeleteScanParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteScanProgressListenerProxy")]
        public static extern void DeleteScanProgressListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteScanResolutionProxy")]
        public static extern void DeleteScanResolutionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_DeleteScanStateListenerProxy")]
        public static extern void DeleteScanStateListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_FrameTypeVectorScannerGetItem")]
        public static extern int FrameTypeVectorScannerGetItem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_FrameTypeVectorScannerSize")]
        public static extern uint FrameTypeVectorScannerSize(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_I3DPointVectorScannerGetItem")]
        public static extern IntPtr I3DPointVectorScannerGetItem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_I3DPointVectorScannerSize")]
        public static extern uint I3DPointVectorScannerSize(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionPresetProxy_getPresetType")]
        public static extern int IResolutionPresetProxy_getPresetType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionPresetProxy_listSupportedPresetTypes")]
        public static extern IntPtr IResolutionPresetProxy_listSupportedPresetTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionPresetProxy_setPresetType")]
        public static extern void IResolutionPresetProxy_setPresetType(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionPresetProxy_SWIGUpcast")]
        public static extern IntPtr IResolutionPresetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpatialProxy_getIntervalInMeter")]
        public static extern double IResolutionSpatialProxy_getIntervalInMeter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpatialProxy_getResolutionMax")]
        public static extern double IResolutionSpatialProxy_getResolutionMax(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpatialProxy_getResolutionMin")]
        public static extern double IResolutionSpatialProxy_getResolutionMin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpatialProxy_setIntervalInMeter")]
        public static extern void IResolutionSpatialProxy_setIntervalInMeter(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpatialProxy_SWIGUpcast")]
        public static extern IntPtr IResolutionSpatialProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpeedProxy_getFrequency")]
        public static extern double IResolutionSpeedProxy_getFrequency(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpeedProxy_getFrequencyMax")]
        public static extern double IResolutionSpeedProxy_getFrequencyMax(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpeedProxy_getFrequencyMin")]
        public static extern double IResolutionSpeedProxy_getFrequencyMin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpeedProxy_getVerticalSpeed")]
        public static extern double IResolutionSpeedProxy_getVerticalSpeed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpeedProxy_getVerticalSpeedMax")]
        public static extern double IResolutionSpeedProxy_getVerticalSpeedMax(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpeedProxy_getVerticalSpeedMin")]
        public static extern double IResolutionSpeedProxy_getVerticalSpeedMin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpeedProxy_setFrequency")]
        public static extern void IResolutionSpeedProxy_setFrequency(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpeedProxy_setVerticalSpeed")]
        public static extern void IResolutionSpeedProxy_setVerticalSpeed(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionSpeedProxy_SWIGUpcast")]
        public static extern IntPtr IResolutionSpeedProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionTimeBasedProxy_getTimeLimit")]
        public static extern int IResolutionTimeBasedProxy_getTimeLimit(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionTimeBasedProxy_getTimeLimitMax")]
        public static extern int IResolutionTimeBasedProxy_getTimeLimitMax(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionTimeBasedProxy_getTimeLimitMin")]
        public static extern int IResolutionTimeBasedProxy_getTimeLimitMin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionTimeBasedProxy_setTimeLimit")]
        public static extern void IResolutionTimeBasedProxy_setTimeLimit(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_IResolutionTimeBasedProxy_SWIGUpcast")]
        public static extern IntPtr IResolutionTimeBasedProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_new_PointFormatTypeVector")]
        public static extern IntPtr new_PointFormatTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_new_PresetTypeVector")]
        public static extern IntPtr new_PresetTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_new_ResolutionTypeVector")]
        public static extern IntPtr new_ResolutionTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_NewCartesian3DPointAndLuminanceProxy")]
        public static extern IntPtr NewCartesian3DPointAndLuminanceProxy(double jarg1, double jarg2, double jarg3, byte jarg4);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_NewCartesian3DPointLuminanceRgbProxy")]
        public static extern IntPtr NewCartesian3DPointLuminanceRgbProxy(double jarg1, double jarg2, double jarg3, byte jarg4, byte jarg5, byte jarg6, byte jarg7);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_NewCartesian3DPointLuminanceRgbProxyFromPoint")]
        public static extern IntPtr NewCartesian3DPointLuminanceRgbProxyFromPoint(double jarg1, double jarg2, double jarg3, byte jarg4, HandleRef jarg5);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_NewFrameTypeVectorScanner")]
        public static extern IntPtr NewFrameTypeVectorScanner();

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_NewI3DPointVectorScanner")]
        public static extern IntPtr NewI3DPointVectorScanner();

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_NewScanDataListenerProxy")]
        public static extern IntPtr NewScanDataListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_NewScanProgressListenerProxy")]
        public static extern IntPtr NewScanProgressListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_NewScanStateListenerProxy")]
        public static extern IntPtr NewScanStateListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_PointFormatTypeVector_Add")]
        public static extern void PointFormatTypeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_PointFormatTypeVector_Clear")]
        public static extern void PointFormatTypeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_PointFormatTypeVector_getitem")]
        public static extern int PointFormatTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_PointFormatTypeVector_size")]
        public static extern uint PointFormatTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_PresetTypeVector_Add")]
        public static extern void PresetTypeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_PresetTypeVector_Clear")]
        public static extern void PresetTypeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_PresetTypeVector_getitem")]
        public static extern int PresetTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_PresetTypeVector_size")]
        public static extern uint PresetTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ResolutionAngularProxyGetIntervalInRadian")]
        public static extern IntPtr ResolutionAngularProxyGetIntervalInRadian(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ResolutionAngularProxyGetResolutionMax")]
        public static extern IntPtr ResolutionAngularProxyGetResolutionMax(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ResolutionAngularProxyGetResolutionMin")]
        public static extern IntPtr ResolutionAngularProxyGetResolutionMin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ResolutionAngularProxySetIntervalInRadian")]
        public static extern void ResolutionAngularProxySetIntervalInRadian(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ResolutionAngularProxyUpcast")]
        public static extern IntPtr ResolutionAngularProxyUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ResolutionTypeVector_Add")]
        public static extern void ResolutionTypeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ResolutionTypeVector_Clear")]
        public static extern void ResolutionTypeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ResolutionTypeVector_getitem")]
        public static extern int ResolutionTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ResolutionTypeVector_size")]
        public static extern uint ResolutionTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanDataListenerProxyDirectorConnect")]
        public static extern void ScanDataListenerProxyDirectorConnect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Scanner.Wrapper.IScanDataListenerProxy.ScanDataUpdateDelegate jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanDataListenerProxyOnScanDataUpdate")]
        public static extern void ScanDataListenerProxyOnScanDataUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanDataUpdateProxy_getPointFormatType")]
        public static extern int ScanDataUpdateProxy_getPointFormatType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanDataUpdateProxy_getPointSet")]
        public static extern IntPtr ScanDataUpdateProxy_getPointSet(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanEstimateProxyGetPointsNumberPredicted")]
        public static extern int ScanEstimateProxyGetPointsNumberPredicted(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanEstimateProxyGetPointsNumberRemaining")]
        public static extern int ScanEstimateProxyGetPointsNumberRemaining(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanEstimateProxyGetPointsNumberScanned")]
        public static extern int ScanEstimateProxyGetPointsNumberScanned(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanEstimateProxyGetTimeEstimate")]
        public static extern IntPtr ScanEstimateProxyGetTimeEstimate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyCreateScanFrame")]
        public static extern IntPtr ScanParameterProxyCreateScanFrame(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyCreateScanResolution")]
        public static extern IntPtr ScanParameterProxyCreateScanResolution(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyEstimateScan")]
        public static extern IntPtr ScanParameterProxyEstimateScan(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyGetDefaultFrame")]
        public static extern IntPtr ScanParameterProxyGetDefaultFrame(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyGetDefaultResolution")]
        public static extern IntPtr ScanParameterProxyGetDefaultResolution(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyGetFrame")]
        public static extern IntPtr ScanParameterProxyGetFrame(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyGetPointFormatType")]
        public static extern int ScanParameterProxyGetPointFormatType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyGetResolution")]
        public static extern IntPtr ScanParameterProxyGetResolution(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyGetScanFilePath")]
        public static extern string ScanParameterProxyGetScanFilePath(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyListAllFrameTypes")]
        public static extern IntPtr ScanParameterProxyListAllFrameTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyListAllPointFormatTypes")]
        public static extern IntPtr ScanParameterProxyListAllPointFormatTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxyListAllScanResolutionTypes")]
        public static extern IntPtr ScanParameterProxyListAllScanResolutionTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxySetFrame")]
        public static extern void ScanParameterProxySetFrame(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxySetPointFormatType")]
        public static extern void ScanParameterProxySetPointFormatType(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxySetResolution")]
        public static extern void ScanParameterProxySetResolution(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanParameterProxySetScanFilePath")]
        public static extern void ScanParameterProxySetScanFilePath(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanProgressListenerProxyDirectorConnect")]
        public static extern void ScanProgressListenerProxyDirectorConnect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Scanner.Wrapper.IScanProgressListenerProxy.NativeScanProgressCallback jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanProgressListenerProxyOnScanProgress")]
        public static extern void ScanProgressListenerProxyOnScanProgress(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanProgressUpdateProxy_getEstimate")]
        public static extern IntPtr ScanProgressUpdateProxy_getEstimate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanProgressUpdateProxy_getPercentageDone")]
        public static extern double ScanProgressUpdateProxy_getPercentageDone(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanResolutionProxyClone")]
        public static extern IntPtr ScanResolutionProxyClone(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanResolutionProxyGetResolutionAngular")]
        public static extern IntPtr ScanResolutionProxyGetResolutionAngular(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanResolutionProxyGetResolutionPreset")]
        public static extern IntPtr ScanResolutionProxyGetResolutionPreset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanResolutionProxyGetResolutionSpatial")]
        public static extern IntPtr ScanResolutionProxyGetResolutionSpatial(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanResolutionProxyGetResolutionSpeed")]
        public static extern IntPtr ScanResolutionProxyGetResolutionSpeed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanResolutionProxyGetResolutionTimeBased")]
        public static extern IntPtr ScanResolutionProxyGetResolutionTimeBased(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanResolutionProxyGetResolutionType")]
        public static extern int ScanResolutionProxyGetResolutionType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanStateListenerProxyDirectorConnect")]
        public static extern void ScanStateListenerProxyDirectorConnect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Scanner.Wrapper.IScanStateListenerProxy.SwigDelegateIScanStateListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanStateListenerProxyOnScanStateChange")]
        public static extern void ScanStateListenerProxyOnScanStateChange(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Scanner.dll", EntryPoint="CSharp_BrimetoBrasatecScanner_ScanStateUpdateProxy_getScanState")]
        public static extern int ScanStateUpdateProxy_getScanState(HandleRef jarg1);

}

}
