namespace TotalStationCalibration
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The P/Invoke module of the total station wrapper (native library Brimeto.Brasatec.CSWrapped.TotalStation):
    /// one entry per native function, plus the per-thread slot that carries a native error back to
    /// the wrapper, which throws it once the call has returned.
    /// </summary>
    internal partial class NativeBindings
    {
        /// <summary>
        /// Registers the exception callbacks of the common wrapper's WrapperModuleExceptions with this
        /// module's native library.
        /// </summary>
        protected class ExceptionCallbacks : Brimeto.Brasatec.DriverProxy.Common.Wrapper.WrapperModuleExceptions<NativeBindings>
        {
            [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint = "SWIGRegisterExceptionCallbacks_BrimetoBrasatecTotalStation")]
            public static extern void SWIGRegisterExceptionCallbacks_BrimetoBrasatecTotalStation(ExceptionHandler applicationDelegate, ExceptionHandler invalidOperationDelegate, ExceptionHandler ioDelegate, ExceptionHandler systemExceptionDelegate);

            [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint = "SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecTotalStation")]
            public static extern void SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecTotalStation(ArgumentExceptionHandler argumentDelegate, ArgumentExceptionHandler argumentNullDelegate, ArgumentExceptionHandler argumentOutOfRangeDelegate);

            static ExceptionCallbacks()
            {
                SWIGRegisterExceptionCallbacks_BrimetoBrasatecTotalStation(applicationDelegate, invalidOperationDelegate, ioDelegate, systemDelegate);
                SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecTotalStation(argumentDelegate, argumentNullDelegate, argumentOutOfRangeDelegate);
            }
        }

        protected static ExceptionCallbacks exceptionCallbacks = new ExceptionCallbacks();

        /// <summary>
        /// Holds one exception per thread, raised by a native callback and thrown by the wrapper
        /// once the native call returns (this module's slot in the common wrapper's WrapperModuleExceptions).
        /// </summary>
        public class PendingException : Brimeto.Brasatec.DriverProxy.Common.Wrapper.WrapperModuleExceptions<NativeBindings>
        {
        }

        /// <summary>
        /// Ties this module to the common wrapper's exception helper, so errors of the native
        /// driver layer raised during a total station call land in this module's pending slot.
        /// </summary>
        private class ModuleCallbacks
        {
            private static object moduleIdentifier = new object();

            [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint = "SetModuleTypeIdentifier_BrimetoBrasatecTotalStation")]
            public static extern void SetModuleTypeIdentifier_BrimetoBrasatecTotalStation(int identifier);

            static ModuleCallbacks()
            {
                Brimeto.Brasatec.DriverProxy.Common.Wrapper.BrimetoBrasatecCommonPINVOKE.BrasatecExceptionHelper.AddExceptionSetter(moduleIdentifier.GetHashCode(), new Brimeto.Brasatec.DriverProxy.Common.Wrapper.BrimetoBrasatecCommonPINVOKE.BrasatecExceptionHelper.BrasatecExceptionSetDelegate(PendingException.SetPendingException));
                SetModuleTypeIdentifier_BrimetoBrasatecTotalStation(moduleIdentifier.GetHashCode());
            }
        }

        private static ModuleCallbacks moduleCallbacks = new ModuleCallbacks();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Brimeto360CheckIdModeVector_Add")]
        public static extern void CSharp_Brimeto360CheckIdModeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Brimeto360CheckIdModeVector_Clear")]
        public static extern void CSharp_Brimeto360CheckIdModeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Brimeto360CheckIdModeVector_getitem")]
        public static extern int CSharp_Brimeto360CheckIdModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Brimeto360CheckIdModeVector_size")]
        public static extern uint CSharp_Brimeto360CheckIdModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_BrimetoMultiTrackCheckIdModeVector_Add")]
        public static extern void CSharp_BrimetoMultiTrackCheckIdModeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_BrimetoMultiTrackCheckIdModeVector_Clear")]
        public static extern void CSharp_BrimetoMultiTrackCheckIdModeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_BrimetoMultiTrackCheckIdModeVector_getitem")]
        public static extern int CSharp_BrimetoMultiTrackCheckIdModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_BrimetoMultiTrackCheckIdModeVector_size")]
        public static extern uint CSharp_BrimetoMultiTrackCheckIdModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ButtonTypeVector_getitem")]
        public static extern int CSharp_ButtonTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ButtonTypeVector_size")]
        public static extern uint CSharp_ButtonTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DataUpdateProxy_getObservationContainer")]
        public static extern IntPtr CSharp_DataUpdateProxy_getObservationContainer(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_Brimeto360CheckIdModeVector")]
        public static extern void CSharp_delete_Brimeto360CheckIdModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_BrimetoMultiTrackCheckIdModeVector")]
        public static extern void CSharp_delete_BrimetoMultiTrackCheckIdModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ButtonTypeVector")]
        public static extern void CSharp_delete_ButtonTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_DataUpdateProxy")]
        public static extern void CSharp_delete_DataUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_DisplayElementTypeVector")]
        public static extern void CSharp_delete_DisplayElementTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_DisplayElementVector")]
        public static extern void CSharp_delete_DisplayElementVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_FocusModeVector")]
        public static extern void CSharp_delete_FocusModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_I3DPointVectorTS")]
        public static extern void CSharp_delete_I3DPointVectorTS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IAngleAccuracyObservationProxy")]
        public static extern void CSharp_delete_IAngleAccuracyObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IAngleObservationProxy")]
        public static extern void CSharp_delete_IAngleObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IAnglePrecisionObservationProxy")]
        public static extern void CSharp_delete_IAnglePrecisionObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IAutoFocusCalibrationProxy")]
        public static extern void CSharp_delete_IAutoFocusCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IAutolockAutomaticCalibrationProxy")]
        public static extern void CSharp_delete_IAutolockAutomaticCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IAutolockCalibrationProxy")]
        public static extern void CSharp_delete_IAutolockCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IAutolockCalibrationResetProxy")]
        public static extern void CSharp_delete_IAutolockCalibrationResetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBoolServiceInfo")]
        public static extern void CSharp_delete_IBoolServiceInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecDisplayBetaProxy")]
        public static extern void CSharp_delete_IBrasatecDisplayBetaProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecFaceProxy")]
        public static extern void CSharp_delete_IBrasatecFaceProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecHorizontalAngleAdjustmentProxy")]
        public static extern void CSharp_delete_IBrasatecHorizontalAngleAdjustmentProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecIdleAnglesProxy")]
        public static extern void CSharp_delete_IBrasatecIdleAnglesProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecIdleDataProxy")]
        public static extern void CSharp_delete_IBrasatecIdleDataProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecJoystickProxy")]
        public static extern void CSharp_delete_IBrasatecJoystickProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecLaserPlummetProxy")]
        public static extern void CSharp_delete_IBrasatecLaserPlummetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecMeasurementProxy")]
        public static extern void CSharp_delete_IBrasatecMeasurementProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecMeasurePointsProxy")]
        public static extern void CSharp_delete_IBrasatecMeasurePointsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecMultiTargetSearchProxy")]
        public static extern void CSharp_delete_IBrasatecMultiTargetSearchProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecPpmCorrectionParameterProxy")]
        public static extern void CSharp_delete_IBrasatecPpmCorrectionParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecPressureProxy")]
        public static extern void CSharp_delete_IBrasatecPressureProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecRadioConfigurationTSProxy")]
        public static extern void CSharp_delete_IBrasatecRadioConfigurationTSProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecReticleProxy")]
        public static extern void CSharp_delete_IBrasatecReticleProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecSearchProxy")]
        public static extern void CSharp_delete_IBrasatecSearchProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecServiceInfoProxy")]
        public static extern void CSharp_delete_IBrasatecServiceInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecServoFocusAdvancedProxy")]
        public static extern void CSharp_delete_IBrasatecServoFocusAdvancedProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecServoFocusProxy")]
        public static extern void CSharp_delete_IBrasatecServoFocusProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecServoProxy")]
        public static extern void CSharp_delete_IBrasatecServoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecStatusLightProxy")]
        public static extern void CSharp_delete_IBrasatecStatusLightProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecTargetAimingProxy")]
        public static extern void CSharp_delete_IBrasatecTargetAimingProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecTargetIdScanningProxy")]
        public static extern void CSharp_delete_IBrasatecTargetIdScanningProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecTargetsProxy")]
        public static extern void CSharp_delete_IBrasatecTargetsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecTiltCompensatorProxy")]
        public static extern void CSharp_delete_IBrasatecTiltCompensatorProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecTiltProxy")]
        public static extern void CSharp_delete_IBrasatecTiltProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecTrackingProxy")]
        public static extern void CSharp_delete_IBrasatecTrackingProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrasatecTrackLightProxy")]
        public static extern void CSharp_delete_IBrasatecTrackLightProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrimeto360MiniTargetProxy")]
        public static extern void CSharp_delete_IBrimeto360MiniTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrimeto360TargetProxy")]
        public static extern void CSharp_delete_IBrimeto360TargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrimetoMultiTrackMachineControlSwitchToTargetProxy")]
        public static extern void CSharp_delete_IBrimetoMultiTrackMachineControlSwitchToTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IBrimetoMultiTrackTargetProxy")]
        public static extern void CSharp_delete_IBrimetoMultiTrackTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IButtonListenerProxy")]
        public static extern void CSharp_delete_IButtonListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ICalibrationRequirementSlopeDistanceProxy")]
        public static extern void CSharp_delete_ICalibrationRequirementSlopeDistanceProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ICalibrationRequirementVerticalAngleProxy")]
        public static extern void CSharp_delete_ICalibrationRequirementVerticalAngleProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ICalibrationResultCollimationErrorProxy")]
        public static extern void CSharp_delete_ICalibrationResultCollimationErrorProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ICalibrationResultGHPLCollimationErrorProxy")]
        public static extern void CSharp_delete_ICalibrationResultGHPLCollimationErrorProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ICalibrationResultTrunnionAxisErrorProxy")]
        public static extern void CSharp_delete_ICalibrationResultTrunnionAxisErrorProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ICollimationAndTrunnionAxisErrorCalibrationProxy")]
        public static extern void CSharp_delete_ICollimationAndTrunnionAxisErrorCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ICollimationErrorCalibrationProxy")]
        public static extern void CSharp_delete_ICollimationErrorCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ICollimationErrorProxy")]
        public static extern void CSharp_delete_ICollimationErrorProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IDataListenerProxy")]
        public static extern void CSharp_delete_IDataListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IDirectReflexAdvancedTargetProxy")]
        public static extern void CSharp_delete_IDirectReflexAdvancedTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IDirectReflexHighPowerLaserTargetProxy")]
        public static extern void CSharp_delete_IDirectReflexHighPowerLaserTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IDirectReflexTargetProxy")]
        public static extern void CSharp_delete_IDirectReflexTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IDisplayElementBitmapProxy")]
        public static extern void CSharp_delete_IDisplayElementBitmapProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IDisplayElementProxy")]
        public static extern void CSharp_delete_IDisplayElementProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IDisplayElementTextProxy")]
        public static extern void CSharp_delete_IDisplayElementTextProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IDistanceAccuracyObservationProxy")]
        public static extern void CSharp_delete_IDistanceAccuracyObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IDistanceObservationProxy")]
        public static extern void CSharp_delete_IDistanceObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IDistancePrecisionObservationProxy")]
        public static extern void CSharp_delete_IDistancePrecisionObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IdleAnglesChangedEventProxy")]
        public static extern void CSharp_delete_IdleAnglesChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IdleDataChangedEventProxy")]
        public static extern void CSharp_delete_IdleDataChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IFieldCalibrationAutomaticProxy")]
        public static extern void CSharp_delete_IFieldCalibrationAutomaticProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IFieldCalibrationStatusObservationProxy")]
        public static extern void CSharp_delete_IFieldCalibrationStatusObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IGreenHighPowerLaserCalibrationProxy")]
        public static extern void CSharp_delete_IGreenHighPowerLaserCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IGreenHighPowerLaserCollimationErrorProxy")]
        public static extern void CSharp_delete_IGreenHighPowerLaserCollimationErrorProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IGreenHighPowerLaserTargetProxy")]
        public static extern void CSharp_delete_IGreenHighPowerLaserTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IIdleAnglesChangedListenerProxy")]
        public static extern void CSharp_delete_IIdleAnglesChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IIdleDataChangedListenerProxy")]
        public static extern void CSharp_delete_IIdleDataChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IImitationTargetProxy")]
        public static extern void CSharp_delete_IImitationTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IInstrumentAccuracyTotalStationProxy")]
        public static extern void CSharp_delete_IInstrumentAccuracyTotalStationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IInstrumentEdmRangeTotalStationProxy")]
        public static extern void CSharp_delete_IInstrumentEdmRangeTotalStationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IInstrumentTargetProxy")]
        public static extern void CSharp_delete_IInstrumentTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IJoystickTurnPresetDirectionProxy")]
        public static extern void CSharp_delete_IJoystickTurnPresetDirectionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IJoystickTurnProxy")]
        public static extern void CSharp_delete_IJoystickTurnProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IJoystickTurnVariableDirectionProxy")]
        public static extern void CSharp_delete_IJoystickTurnVariableDirectionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ILaserCalibrationProxy")]
        public static extern void CSharp_delete_ILaserCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ILaserFocusCalibrationProxy")]
        public static extern void CSharp_delete_ILaserFocusCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ILaserHighPowerRuntimeInfoProxy")]
        public static extern void CSharp_delete_ILaserHighPowerRuntimeInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ILaserLowPowerRuntimeInfoProxy")]
        public static extern void CSharp_delete_ILaserLowPowerRuntimeInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ILaserNeedsServiceInfoProxy")]
        public static extern void CSharp_delete_ILaserNeedsServiceInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ILaserPointerAdvancedTargetProxy")]
        public static extern void CSharp_delete_ILaserPointerAdvancedTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ILongLongServiceInfo")]
        public static extern void CSharp_delete_ILongLongServiceInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ILongServiceInfo")]
        public static extern void CSharp_delete_ILongServiceInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IMeasurementParameterAngleProxy")]
        public static extern void CSharp_delete_IMeasurementParameterAngleProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IMeasurementParameterDistancePrecisionProxy")]
        public static extern void CSharp_delete_IMeasurementParameterDistancePrecisionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IMeasurementParameterDistanceProxy")]
        public static extern void CSharp_delete_IMeasurementParameterDistanceProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IMeasurementParameterEdmTimeoutProxy")]
        public static extern void CSharp_delete_IMeasurementParameterEdmTimeoutProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IMeasurementParameterModeProxy")]
        public static extern void CSharp_delete_IMeasurementParameterModeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IMeasurementParameterPointListProxy")]
        public static extern void CSharp_delete_IMeasurementParameterPointListProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IMeasurementParameterProxy")]
        public static extern void CSharp_delete_IMeasurementParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IMeasurementStateChangedListenerProxy")]
        public static extern void CSharp_delete_IMeasurementStateChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_INextServiceDateInfoProxy")]
        public static extern void CSharp_delete_INextServiceDateInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_InstrumentFaceVector")]
        public static extern void CSharp_delete_InstrumentFaceVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IntVectorTS")]
        public static extern void CSharp_delete_IntVectorTS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_InvalidTrackingObservationsExceptionProxy")]
        public static extern void CSharp_delete_InvalidTrackingObservationsExceptionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IObservationVector")]
        public static extern void CSharp_delete_IObservationVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IOpticalCollimationErrorProxy")]
        public static extern void CSharp_delete_IOpticalCollimationErrorProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IPrism360DegreeTargetProxy")]
        public static extern void CSharp_delete_IPrism360DegreeTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IPrismAdvancedTargetProxy")]
        public static extern void CSharp_delete_IPrismAdvancedTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IPrismIdTargetProxy")]
        public static extern void CSharp_delete_IPrismIdTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IPrismWithSizeTargetProxy")]
        public static extern void CSharp_delete_IPrismWithSizeTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IRadioConfigurationTSProxy")]
        public static extern void CSharp_delete_IRadioConfigurationTSProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IReflectiveFoilStickerTargetProxy")]
        public static extern void CSharp_delete_IReflectiveFoilStickerTargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IRuntimeInfoProxy")]
        public static extern void CSharp_delete_IRuntimeInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IRuntimeLeftInfoProxy")]
        public static extern void CSharp_delete_IRuntimeLeftInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ISearchObservationsListenerProxy")]
        public static extern void CSharp_delete_ISearchObservationsListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ISearchParameterAbsoluteAnglesProxy")]
        public static extern void CSharp_delete_ISearchParameterAbsoluteAnglesProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ISearchParameterHorizontalAngleProxy")]
        public static extern void CSharp_delete_ISearchParameterHorizontalAngleProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ISearchParameterModeProxy")]
        public static extern void CSharp_delete_ISearchParameterModeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ISearchParameterProxy")]
        public static extern void CSharp_delete_ISearchParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ISearchParameterRelativeAnglesProxy")]
        public static extern void CSharp_delete_ISearchParameterRelativeAnglesProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ISearchParameterTargetModeProxy")]
        public static extern void CSharp_delete_ISearchParameterTargetModeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ISearchParameterViewProxy")]
        public static extern void CSharp_delete_ISearchParameterViewProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ISearchProgressListenerProxy")]
        public static extern void CSharp_delete_ISearchProgressListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ISearchStateChangedListenerProxy")]
        public static extern void CSharp_delete_ISearchStateChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IServiceInfoProxy")]
        public static extern void CSharp_delete_IServiceInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IServiceRequiredInfoProxy")]
        public static extern void CSharp_delete_IServiceRequiredInfoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IServoFocusAdvancedParameterDistanceMetersProxy")]
        public static extern void CSharp_delete_IServoFocusAdvancedParameterDistanceMetersProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IServoFocusAdvancedParameterFocusModeProxy")]
        public static extern void CSharp_delete_IServoFocusAdvancedParameterFocusModeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IServoFocusAdvancedParameterPositionStepProxy")]
        public static extern void CSharp_delete_IServoFocusAdvancedParameterPositionStepProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IServoFocusAdvancedParameterProxy")]
        public static extern void CSharp_delete_IServoFocusAdvancedParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IServoFocusChangedListenerProxy")]
        public static extern void CSharp_delete_IServoFocusChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IServoFocusStateChangedListenerProxy")]
        public static extern void CSharp_delete_IServoFocusStateChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_IStatusLightConfigurationProxy")]
        public static extern void CSharp_delete_IStatusLightConfigurationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITargetAimingParameterKnobSpeedProxy")]
        public static extern void CSharp_delete_ITargetAimingParameterKnobSpeedProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITargetAimingParameterLostTargetFollowTimeProxy")]
        public static extern void CSharp_delete_ITargetAimingParameterLostTargetFollowTimeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITargetAimingParameterProxy")]
        public static extern void CSharp_delete_ITargetAimingParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITargetChangedListenerProxy")]
        public static extern void CSharp_delete_ITargetChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITargetProxy")]
        public static extern void CSharp_delete_ITargetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITiltStateChangedListenerProxy")]
        public static extern void CSharp_delete_ITiltStateChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITimeObservationProxy")]
        public static extern void CSharp_delete_ITimeObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITrackerCollimationErrorProxy")]
        public static extern void CSharp_delete_ITrackerCollimationErrorProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITrackingObservationsListenerProxy")]
        public static extern void CSharp_delete_ITrackingObservationsListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITrackingStateChangedListenerProxy")]
        public static extern void CSharp_delete_ITrackingStateChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITrunnionAxisErrorCalibrationProxy")]
        public static extern void CSharp_delete_ITrunnionAxisErrorCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITrunnionAxisErrorProxy")]
        public static extern void CSharp_delete_ITrunnionAxisErrorProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITSObservationProxy")]
        public static extern void CSharp_delete_ITSObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITurningStateChangedListenerProxy")]
        public static extern void CSharp_delete_ITurningStateChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITurnToFeatureProxy")]
        public static extern void CSharp_delete_ITurnToFeatureProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITurnToParameterAngleProxy")]
        public static extern void CSharp_delete_ITurnToParameterAngleProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITurnToParameterHorizontalAngleProxy")]
        public static extern void CSharp_delete_ITurnToParameterHorizontalAngleProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITurnToParameterProxy")]
        public static extern void CSharp_delete_ITurnToParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITurnToParameterVerticalAngleProxy")]
        public static extern void CSharp_delete_ITurnToParameterVerticalAngleProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ITurnToStateChangedListenerProxy")]
        public static extern void CSharp_delete_ITurnToStateChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_JoystickTurnTypeVector")]
        public static extern void CSharp_delete_JoystickTurnTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_KnobSpeedModeVector")]
        public static extern void CSharp_delete_KnobSpeedModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_LaserPointerOperationModeVector")]
        public static extern void CSharp_delete_LaserPointerOperationModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_LevelTiltProxy")]
        public static extern void CSharp_delete_LevelTiltProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_MeasurementModeVector")]
        public static extern void CSharp_delete_MeasurementModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_MeasurementParameterTypeVector")]
        public static extern void CSharp_delete_MeasurementParameterTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_MeasurementParameterVector")]
        public static extern void CSharp_delete_MeasurementParameterVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_MeasurementSettingsProxy")]
        public static extern void CSharp_delete_MeasurementSettingsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_MeasurementStateChangedEventProxy")]
        public static extern void CSharp_delete_MeasurementStateChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_MeasurementTypeVector")]
        public static extern void CSharp_delete_MeasurementTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_Prism360DegreeTargetLockModeVector")]
        public static extern void CSharp_delete_Prism360DegreeTargetLockModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_RadioModeVector")]
        public static extern void CSharp_delete_RadioModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_SearchModeVector")]
        public static extern void CSharp_delete_SearchModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_SearchObservationsEventProxy")]
        public static extern void CSharp_delete_SearchObservationsEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_SearchParameterTypeVector")]
        public static extern void CSharp_delete_SearchParameterTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_SearchParameterVector")]
        public static extern void CSharp_delete_SearchParameterVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_SearchProgressEventProxy")]
        public static extern void CSharp_delete_SearchProgressEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_SearchStateChangedEventProxy")]
        public static extern void CSharp_delete_SearchStateChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ServoFocusChangedEventProxy")]
        public static extern void CSharp_delete_ServoFocusChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ServoFocusParameterTypeVector")]
        public static extern void CSharp_delete_ServoFocusParameterTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_ServoFocusStateChangedEventProxy")]
        public static extern void CSharp_delete_ServoFocusStateChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_Spherical3DPointVector")]
        public static extern void CSharp_delete_Spherical3DPointVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_StatusLightConfigurationVector")]
        public static extern void CSharp_delete_StatusLightConfigurationVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_StatusLightStateVector")]
        public static extern void CSharp_delete_StatusLightStateVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_StatusLightTypeVector")]
        public static extern void CSharp_delete_StatusLightTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TargetAimingParameterTypeVector")]
        public static extern void CSharp_delete_TargetAimingParameterTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TargetChangedEventProxy")]
        public static extern void CSharp_delete_TargetChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TargetStateVector")]
        public static extern void CSharp_delete_TargetStateVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TargetTypeVector")]
        public static extern void CSharp_delete_TargetTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TiltChangedEventProxy")]
        public static extern void CSharp_delete_TiltChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TiltStateChangedEventProxy")]
        public static extern void CSharp_delete_TiltStateChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TiltStateVector")]
        public static extern void CSharp_delete_TiltStateVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TrackingModeVector")]
        public static extern void CSharp_delete_TrackingModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TrackingObservationsEventProxy")]
        public static extern void CSharp_delete_TrackingObservationsEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TrackingStateChangedEventProxy")]
        public static extern void CSharp_delete_TrackingStateChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TrackLightStateVector")]
        public static extern void CSharp_delete_TrackLightStateVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TSObservationContainerProxy")]
        public static extern void CSharp_delete_TSObservationContainerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TurningStateChangedEventProxy")]
        public static extern void CSharp_delete_TurningStateChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TurnToFeatureTypeVector")]
        public static extern void CSharp_delete_TurnToFeatureTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TurnToFeatureVector")]
        public static extern void CSharp_delete_TurnToFeatureVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TurnToParameterTypeVector")]
        public static extern void CSharp_delete_TurnToParameterTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_TurnToStateChangedEventProxy")]
        public static extern void CSharp_delete_TurnToStateChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_delete_WorkingModeVector")]
        public static extern void CSharp_delete_WorkingModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementTypeVector_getitem")]
        public static extern int CSharp_DisplayElementTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementTypeVector_size")]
        public static extern uint CSharp_DisplayElementTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_Add")]
        public static extern void CSharp_DisplayElementVector_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_AddRange")]
        public static extern void CSharp_DisplayElementVector_AddRange(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_capacity")]
        public static extern uint CSharp_DisplayElementVector_capacity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_Clear")]
        public static extern void CSharp_DisplayElementVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_Contains")]
        public static extern bool CSharp_DisplayElementVector_Contains(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_getitem")]
        public static extern IntPtr CSharp_DisplayElementVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_getitemcopy")]
        public static extern IntPtr CSharp_DisplayElementVector_getitemcopy(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_GetRange")]
        public static extern IntPtr CSharp_DisplayElementVector_GetRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_IndexOf")]
        public static extern int CSharp_DisplayElementVector_IndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_Insert")]
        public static extern void CSharp_DisplayElementVector_Insert(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_InsertRange")]
        public static extern void CSharp_DisplayElementVector_InsertRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_LastIndexOf")]
        public static extern int CSharp_DisplayElementVector_LastIndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_Remove")]
        public static extern bool CSharp_DisplayElementVector_Remove(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_RemoveAt")]
        public static extern void CSharp_DisplayElementVector_RemoveAt(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_RemoveRange")]
        public static extern void CSharp_DisplayElementVector_RemoveRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_Repeat")]
        public static extern IntPtr CSharp_DisplayElementVector_Repeat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_reserve")]
        public static extern void CSharp_DisplayElementVector_reserve(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_Reverse__SWIG_0")]
        public static extern void CSharp_DisplayElementVector_Reverse__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_Reverse__SWIG_1")]
        public static extern void CSharp_DisplayElementVector_Reverse__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_setitem")]
        public static extern void CSharp_DisplayElementVector_setitem(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_SetRange")]
        public static extern void CSharp_DisplayElementVector_SetRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_DisplayElementVector_size")]
        public static extern uint CSharp_DisplayElementVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_FocusModeVector_getitem")]
        public static extern int CSharp_FocusModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_FocusModeVector_size")]
        public static extern uint CSharp_FocusModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_Add")]
        public static extern void CSharp_I3DPointVectorTS_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_AddRange")]
        public static extern void CSharp_I3DPointVectorTS_AddRange(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_capacity")]
        public static extern uint CSharp_I3DPointVectorTS_capacity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_Clear")]
        public static extern void CSharp_I3DPointVectorTS_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_Contains")]
        public static extern bool CSharp_I3DPointVectorTS_Contains(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_getitem")]
        public static extern IntPtr CSharp_I3DPointVectorTS_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_getitemcopy")]
        public static extern IntPtr CSharp_I3DPointVectorTS_getitemcopy(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_GetRange")]
        public static extern IntPtr CSharp_I3DPointVectorTS_GetRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_IndexOf")]
        public static extern int CSharp_I3DPointVectorTS_IndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_Insert")]
        public static extern void CSharp_I3DPointVectorTS_Insert(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_InsertRange")]
        public static extern void CSharp_I3DPointVectorTS_InsertRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_LastIndexOf")]
        public static extern int CSharp_I3DPointVectorTS_LastIndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_Remove")]
        public static extern bool CSharp_I3DPointVectorTS_Remove(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_RemoveAt")]
        public static extern void CSharp_I3DPointVectorTS_RemoveAt(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_RemoveRange")]
        public static extern void CSharp_I3DPointVectorTS_RemoveRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_Repeat")]
        public static extern IntPtr CSharp_I3DPointVectorTS_Repeat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_reserve")]
        public static extern void CSharp_I3DPointVectorTS_reserve(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_Reverse__SWIG_0")]
        public static extern void CSharp_I3DPointVectorTS_Reverse__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_Reverse__SWIG_1")]
        public static extern void CSharp_I3DPointVectorTS_Reverse__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_setitem")]
        public static extern void CSharp_I3DPointVectorTS_setitem(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_SetRange")]
        public static extern void CSharp_I3DPointVectorTS_SetRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_I3DPointVectorTS_size")]
        public static extern uint CSharp_I3DPointVectorTS_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAngleAccuracyObservationProxy_getHorizontalAngleAccuracy")]
        public static extern double CSharp_IAngleAccuracyObservationProxy_getHorizontalAngleAccuracy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAngleAccuracyObservationProxy_getVerticalAngleAccuracy")]
        public static extern double CSharp_IAngleAccuracyObservationProxy_getVerticalAngleAccuracy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAngleAccuracyObservationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IAngleAccuracyObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAngleObservationProxy_getAngles")]
        public static extern IntPtr CSharp_IAngleObservationProxy_getAngles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAngleObservationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IAngleObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAnglePrecisionObservationProxy_getHorizontalAnglePrecision")]
        public static extern double CSharp_IAnglePrecisionObservationProxy_getHorizontalAnglePrecision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAnglePrecisionObservationProxy_getVerticalAnglePrecision")]
        public static extern double CSharp_IAnglePrecisionObservationProxy_getVerticalAnglePrecision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAnglePrecisionObservationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IAnglePrecisionObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAutoFocusCalibrationProxy_getAutoFocusCalibration")]
        public static extern IntPtr CSharp_IAutoFocusCalibrationProxy_getAutoFocusCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAutoFocusCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IAutoFocusCalibrationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAutolockAutomaticCalibrationProxy_getAutolockAutomaticCalibration")]
        public static extern IntPtr CSharp_IAutolockAutomaticCalibrationProxy_getAutolockAutomaticCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAutolockAutomaticCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IAutolockAutomaticCalibrationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAutolockCalibrationProxy_getAutolockCalibration")]
        public static extern IntPtr CSharp_IAutolockCalibrationProxy_getAutolockCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAutolockCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IAutolockCalibrationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAutolockCalibrationResetProxy_getAutolockCalibrationReset")]
        public static extern IntPtr CSharp_IAutolockCalibrationResetProxy_getAutolockCalibrationReset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IAutolockCalibrationResetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IAutolockCalibrationResetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBoolServiceInfo_getValue")]
        public static extern bool CSharp_IBoolServiceInfo_getValue(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_clearDisplay")]
        public static extern void CSharp_IBrasatecDisplayBetaProxy_clearDisplay(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_createDisplayElement")]
        public static extern IntPtr CSharp_IBrasatecDisplayBetaProxy_createDisplayElement(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_getBrasatecDisplayBeta")]
        public static extern IntPtr CSharp_IBrasatecDisplayBetaProxy_getBrasatecDisplayBeta(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_getDefaultButtonListener")]
        public static extern IntPtr CSharp_IBrasatecDisplayBetaProxy_getDefaultButtonListener(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_getIllumination")]
        public static extern bool CSharp_IBrasatecDisplayBetaProxy_getIllumination(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_isSupported__SWIG_0")]
        public static extern bool CSharp_IBrasatecDisplayBetaProxy_isSupported__SWIG_0(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_isSupported__SWIG_1")]
        public static extern bool CSharp_IBrasatecDisplayBetaProxy_isSupported__SWIG_1(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_listSupportedButtonTypes")]
        public static extern IntPtr CSharp_IBrasatecDisplayBetaProxy_listSupportedButtonTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_listSupportedElementTypes")]
        public static extern IntPtr CSharp_IBrasatecDisplayBetaProxy_listSupportedElementTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_setButtonListener")]
        public static extern void CSharp_IBrasatecDisplayBetaProxy_setButtonListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_setIllumination")]
        public static extern void CSharp_IBrasatecDisplayBetaProxy_setIllumination(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrasatecDisplayBetaProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecDisplayBetaProxy_updateDisplay")]
        public static extern void CSharp_IBrasatecDisplayBetaProxy_updateDisplay(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecFaceProxy_changeFace")]
        public static extern void CSharp_IBrasatecFaceProxy_changeFace(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecFaceProxy_getBrasatecFace")]
        public static extern IntPtr CSharp_IBrasatecFaceProxy_getBrasatecFace(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecFaceProxy_getFace")]
        public static extern int CSharp_IBrasatecFaceProxy_getFace(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecFaceProxy_isInstrumentFaceSupported")]
        public static extern bool CSharp_IBrasatecFaceProxy_isInstrumentFaceSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecFaceProxy_listSupportedInstrumentFaces")]
        public static extern IntPtr CSharp_IBrasatecFaceProxy_listSupportedInstrumentFaces(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecFaceProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrasatecFaceProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecHorizontalAngleAdjustmentProxy_getBrasatecHorizontalAngleAdjustment")]
        public static extern IntPtr CSharp_IBrasatecHorizontalAngleAdjustmentProxy_getBrasatecHorizontalAngleAdjustment(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecHorizontalAngleAdjustmentProxy_getHorizontalAngleOffset")]
        public static extern double CSharp_IBrasatecHorizontalAngleAdjustmentProxy_getHorizontalAngleOffset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecHorizontalAngleAdjustmentProxy_setHorizontalAngleOffset")]
        public static extern void CSharp_IBrasatecHorizontalAngleAdjustmentProxy_setHorizontalAngleOffset(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleAnglesProxy_addIdleAnglesChangedListener")]
        public static extern void CSharp_IBrasatecIdleAnglesProxy_addIdleAnglesChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleAnglesProxy_getBrasatecIdleAngles")]
        public static extern IntPtr CSharp_IBrasatecIdleAnglesProxy_getBrasatecIdleAngles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleAnglesProxy_getIdleAngles")]
        public static extern IntPtr CSharp_IBrasatecIdleAnglesProxy_getIdleAngles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleAnglesProxy_removeIdleAnglesChangedListener")]
        public static extern void CSharp_IBrasatecIdleAnglesProxy_removeIdleAnglesChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleAnglesProxy_startStreamingIdleAngles")]
        public static extern void CSharp_IBrasatecIdleAnglesProxy_startStreamingIdleAngles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleAnglesProxy_stopStreamingIdleAngles")]
        public static extern void CSharp_IBrasatecIdleAnglesProxy_stopStreamingIdleAngles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleDataProxy_addIdleDataChangedListener")]
        public static extern void CSharp_IBrasatecIdleDataProxy_addIdleDataChangedListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IIdleDataChangedListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleDataProxy_getBrasatecIdleData")]
        public static extern IntPtr CSharp_IBrasatecIdleDataProxy_getBrasatecIdleData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleDataProxy_removeIdleDataChangedListener")]
        public static extern void CSharp_IBrasatecIdleDataProxy_removeIdleDataChangedListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IIdleDataChangedListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleDataProxy_startStreamingIdleData")]
        public static extern void CSharp_IBrasatecIdleDataProxy_startStreamingIdleData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecIdleDataProxy_stopStreamingIdleData")]
        public static extern void CSharp_IBrasatecIdleDataProxy_stopStreamingIdleData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecJoystickProxy_addTurningStateChangedListener")]
        public static extern void CSharp_IBrasatecJoystickProxy_addTurningStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecJoystickProxy_createTurn")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IJoystickTurnProxy CSharp_IBrasatecJoystickProxy_createTurn(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecJoystickProxy_getBrasatecJoystick")]
        public static extern IntPtr CSharp_IBrasatecJoystickProxy_getBrasatecJoystick(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecJoystickProxy_getTurningState")]
        public static extern int CSharp_IBrasatecJoystickProxy_getTurningState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecJoystickProxy_listSupportedTurnTypes")]
        public static extern IntPtr CSharp_IBrasatecJoystickProxy_listSupportedTurnTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecJoystickProxy_removeTurningStateChangedListener")]
        public static extern void CSharp_IBrasatecJoystickProxy_removeTurningStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecJoystickProxy_startJoystick")]
        public static extern void CSharp_IBrasatecJoystickProxy_startJoystick(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IJoystickTurnProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecJoystickProxy_stopJoystick")]
        public static extern void CSharp_IBrasatecJoystickProxy_stopJoystick(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecLaserPlummetProxy_getBrasatecLaserPlummet")]
        public static extern IntPtr CSharp_IBrasatecLaserPlummetProxy_getBrasatecLaserPlummet(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecLaserPlummetProxy_getBrightness")]
        public static extern int CSharp_IBrasatecLaserPlummetProxy_getBrightness(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecLaserPlummetProxy_setBrightness")]
        public static extern void CSharp_IBrasatecLaserPlummetProxy_setBrightness(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurementProxy_addMeasurementStateChangedListener")]
        public static extern void CSharp_IBrasatecMeasurementProxy_addMeasurementStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurementProxy_cancelMeasure")]
        public static extern void CSharp_IBrasatecMeasurementProxy_cancelMeasure(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurementProxy_createMeasurementParameter")]
        public static extern IntPtr CSharp_IBrasatecMeasurementProxy_createMeasurementParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurementProxy_getBrasatecMeasurement")]
        public static extern IntPtr CSharp_IBrasatecMeasurementProxy_getBrasatecMeasurement(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurementProxy_getLastMeasurementData")]
        public static extern IntPtr CSharp_IBrasatecMeasurementProxy_getLastMeasurementData(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurementProxy_listSupportedMeasurementParameterTypes")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.MeasurementParameterTypeVector CSharp_IBrasatecMeasurementProxy_listSupportedMeasurementParameterTypes(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurementProxy_listSupportedMeasurementTypes")]
        public static extern IntPtr CSharp_IBrasatecMeasurementProxy_listSupportedMeasurementTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurementProxy_measure")]
        public static extern IntPtr CSharp_IBrasatecMeasurementProxy_measure(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.MeasurementSettingsProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurementProxy_removeMeasurementStateChangedListener")]
        public static extern void CSharp_IBrasatecMeasurementProxy_removeMeasurementStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurePointsProxy_addDataListener")]
        public static extern void CSharp_IBrasatecMeasurePointsProxy_addDataListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IDataListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurePointsProxy_addMeasurementStateChangedListener")]
        public static extern void CSharp_IBrasatecMeasurePointsProxy_addMeasurementStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurePointsProxy_cancelMeasure")]
        public static extern void CSharp_IBrasatecMeasurePointsProxy_cancelMeasure(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurePointsProxy_createMeasurementParameter")]
        public static extern IntPtr CSharp_IBrasatecMeasurePointsProxy_createMeasurementParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurePointsProxy_getBrasatecMeasurePoints")]
        public static extern IntPtr CSharp_IBrasatecMeasurePointsProxy_getBrasatecMeasurePoints(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurePointsProxy_listSupportedMeasurementParameterTypes")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.MeasurementParameterTypeVector CSharp_IBrasatecMeasurePointsProxy_listSupportedMeasurementParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurePointsProxy_measure")]
        public static extern void CSharp_IBrasatecMeasurePointsProxy_measure(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.MeasurementParameterVector jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurePointsProxy_removeDataListener")]
        public static extern void CSharp_IBrasatecMeasurePointsProxy_removeDataListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IDataListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMeasurePointsProxy_removeMeasurementStateChangedListener")]
        public static extern void CSharp_IBrasatecMeasurePointsProxy_removeMeasurementStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_addSearchObservationsListener")]
        public static extern void CSharp_IBrasatecMultiTargetSearchProxy_addSearchObservationsListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_addSearchProgressListener")]
        public static extern void CSharp_IBrasatecMultiTargetSearchProxy_addSearchProgressListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ISearchProgressListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_addSearchStateChangedListener")]
        public static extern void CSharp_IBrasatecMultiTargetSearchProxy_addSearchStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_cancelSearch")]
        public static extern void CSharp_IBrasatecMultiTargetSearchProxy_cancelSearch(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_createParameter")]
        public static extern IntPtr CSharp_IBrasatecMultiTargetSearchProxy_createParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_getBrasatecMultiTargetSearch")]
        public static extern IntPtr CSharp_IBrasatecMultiTargetSearchProxy_getBrasatecMultiTargetSearch(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_listSupportedSearchParameterTypes")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.SearchParameterTypeVector CSharp_IBrasatecMultiTargetSearchProxy_listSupportedSearchParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_removeSearchObservationsListener")]
        public static extern void CSharp_IBrasatecMultiTargetSearchProxy_removeSearchObservationsListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_removeSearchProgressListener")]
        public static extern void CSharp_IBrasatecMultiTargetSearchProxy_removeSearchProgressListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ISearchProgressListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_removeSearchStateChangedListener")]
        public static extern void CSharp_IBrasatecMultiTargetSearchProxy_removeSearchStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecMultiTargetSearchProxy_search")]
        public static extern void CSharp_IBrasatecMultiTargetSearchProxy_search(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecPpmCorrectionParameterProxy_getBrasatecPpmCorrectionParameter")]
        public static extern IntPtr CSharp_IBrasatecPpmCorrectionParameterProxy_getBrasatecPpmCorrectionParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecPpmCorrectionParameterProxy_getCarrierWaveLength")]
        public static extern double CSharp_IBrasatecPpmCorrectionParameterProxy_getCarrierWaveLength(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecPpmCorrectionParameterProxy_getRefractiveIndex")]
        public static extern double CSharp_IBrasatecPpmCorrectionParameterProxy_getRefractiveIndex(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecPressureProxy_getBrasatecPressure")]
        public static extern IntPtr CSharp_IBrasatecPressureProxy_getBrasatecPressure(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecPressureProxy_getPressure")]
        public static extern double CSharp_IBrasatecPressureProxy_getPressure(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecRadioConfigurationTSProxy_createRadioConfiguration")]
        public static extern IntPtr CSharp_IBrasatecRadioConfigurationTSProxy_createRadioConfiguration(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecRadioConfigurationTSProxy_getBrasatecRadioConfigurationTS")]
        public static extern IntPtr CSharp_IBrasatecRadioConfigurationTSProxy_getBrasatecRadioConfigurationTS(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecRadioConfigurationTSProxy_getRadioConfiguration")]
        public static extern IntPtr CSharp_IBrasatecRadioConfigurationTSProxy_getRadioConfiguration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecRadioConfigurationTSProxy_listSupportedRadioModes")]
        public static extern IntPtr CSharp_IBrasatecRadioConfigurationTSProxy_listSupportedRadioModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecRadioConfigurationTSProxy_setRadioConfiguration")]
        public static extern void CSharp_IBrasatecRadioConfigurationTSProxy_setRadioConfiguration(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecRadioConfigurationTSProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrasatecRadioConfigurationTSProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecReticleProxy_getBrasatecReticle")]
        public static extern IntPtr CSharp_IBrasatecReticleProxy_getBrasatecReticle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecReticleProxy_getBrightness")]
        public static extern int CSharp_IBrasatecReticleProxy_getBrightness(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecReticleProxy_setBrightness")]
        public static extern void CSharp_IBrasatecReticleProxy_setBrightness(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecReticleProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrasatecReticleProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_addSearchObservationsListener")]
        public static extern void CSharp_IBrasatecSearchProxy_addSearchObservationsListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_addSearchStateChangedListener")]
        public static extern void CSharp_IBrasatecSearchProxy_addSearchStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_cancelSearch")]
        public static extern void CSharp_IBrasatecSearchProxy_cancelSearch(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_createParameter")]
        public static extern IntPtr CSharp_IBrasatecSearchProxy_createParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_getBrasatecSearch")]
        public static extern IntPtr CSharp_IBrasatecSearchProxy_getBrasatecSearch(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_getSearchState")]
        public static extern int CSharp_IBrasatecSearchProxy_getSearchState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_isTargetSupported")]
        public static extern bool CSharp_IBrasatecSearchProxy_isTargetSupported(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_listSupportedSearchParameterTypes")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.SearchParameterTypeVector CSharp_IBrasatecSearchProxy_listSupportedSearchParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_removeSearchObservationsListener")]
        public static extern void CSharp_IBrasatecSearchProxy_removeSearchObservationsListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_removeSearchStateChangedListener")]
        public static extern void CSharp_IBrasatecSearchProxy_removeSearchStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_search")]
        public static extern void CSharp_IBrasatecSearchProxy_search(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecSearchProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrasatecSearchProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServiceInfoProxy_getBrasatecServiceInfo")]
        public static extern IntPtr CSharp_IBrasatecServiceInfoProxy_getBrasatecServiceInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServiceInfoProxy_getInfo")]
        public static extern IntPtr CSharp_IBrasatecServiceInfoProxy_getInfo(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoFocusAdvancedProxy_addServoFocusChangedListener")]
        public static extern void CSharp_IBrasatecServoFocusAdvancedProxy_addServoFocusChangedListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IServoFocusChangedListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoFocusAdvancedProxy_createParameter")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IServoFocusAdvancedParameterProxy CSharp_IBrasatecServoFocusAdvancedProxy_createParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoFocusAdvancedProxy_getBrasatecServoFocusAdvanced")]
        public static extern IntPtr CSharp_IBrasatecServoFocusAdvancedProxy_getBrasatecServoFocusAdvanced(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoFocusAdvancedProxy_getParameter")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IServoFocusAdvancedParameterProxy CSharp_IBrasatecServoFocusAdvancedProxy_getParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoFocusAdvancedProxy_listSupportedParameterTypes")]
        public static extern IntPtr CSharp_IBrasatecServoFocusAdvancedProxy_listSupportedParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoFocusAdvancedProxy_removeServoFocusChangedListener")]
        public static extern void CSharp_IBrasatecServoFocusAdvancedProxy_removeServoFocusChangedListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IServoFocusChangedListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoFocusAdvancedProxy_setParameter")]
        public static extern void CSharp_IBrasatecServoFocusAdvancedProxy_setParameter(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IServoFocusAdvancedParameterProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoFocusProxy_getBrasatecServoFocus")]
        public static extern IntPtr CSharp_IBrasatecServoFocusProxy_getBrasatecServoFocus(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoFocusProxy_SetFocusDistance")]
        public static extern void CSharp_IBrasatecServoFocusProxy_SetFocusDistance(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_addTurnToStateChangedListener")]
        public static extern void CSharp_IBrasatecServoProxy_addTurnToStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_cancelTurnTo")]
        public static extern void CSharp_IBrasatecServoProxy_cancelTurnTo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_createTurnToFeature")]
        public static extern IntPtr CSharp_IBrasatecServoProxy_createTurnToFeature(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_createTurnToParameter")]
        public static extern IntPtr CSharp_IBrasatecServoProxy_createTurnToParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_getBrasatecServo")]
        public static extern IntPtr CSharp_IBrasatecServoProxy_getBrasatecServo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_getTurnToState")]
        public static extern int CSharp_IBrasatecServoProxy_getTurnToState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_listSupportedTurnToFeatureTypes")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.TurnToFeatureTypeVector CSharp_IBrasatecServoProxy_listSupportedTurnToFeatureTypes(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_listSupportedTurnToParameterTypes")]
        public static extern IntPtr CSharp_IBrasatecServoProxy_listSupportedTurnToParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_removeTurnToStateChangedListener")]
        public static extern void CSharp_IBrasatecServoProxy_removeTurnToStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrasatecServoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecServoProxy_turnTo")]
        public static extern void CSharp_IBrasatecServoProxy_turnTo(HandleRef jarg1, HandleRef jarg2, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.TurnToFeatureVector jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecStatusLightProxy_createStatusLightConfiguration")]
        public static extern IntPtr CSharp_IBrasatecStatusLightProxy_createStatusLightConfiguration(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecStatusLightProxy_getBrasatecStatusLight")]
        public static extern IntPtr CSharp_IBrasatecStatusLightProxy_getBrasatecStatusLight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecStatusLightProxy_getStatusLightConfiguration")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.StatusLightConfigurationVector CSharp_IBrasatecStatusLightProxy_getStatusLightConfiguration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecStatusLightProxy_listSupportedStatusLightTypes")]
        public static extern IntPtr CSharp_IBrasatecStatusLightProxy_listSupportedStatusLightTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecStatusLightProxy_setStatusLightConfiguration")]
        public static extern void CSharp_IBrasatecStatusLightProxy_setStatusLightConfiguration(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.StatusLightConfigurationVector jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetAimingProxy_getTargetAiming")]
        public static extern IntPtr CSharp_IBrasatecTargetAimingProxy_getTargetAiming(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetAimingProxy_getTargetAimingParameter")]
        public static extern IntPtr CSharp_IBrasatecTargetAimingProxy_getTargetAimingParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetAimingProxy_listSupportedParameterTypes")]
        public static extern IntPtr CSharp_IBrasatecTargetAimingProxy_listSupportedParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetAimingProxy_setTargetAimingParameter")]
        public static extern void CSharp_IBrasatecTargetAimingProxy_setTargetAimingParameter(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetIdScanningProxy_getTargetIdScanning")]
        public static extern IntPtr CSharp_IBrasatecTargetIdScanningProxy_getTargetIdScanning(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetIdScanningProxy_scanTargetId")]
        public static extern int CSharp_IBrasatecTargetIdScanningProxy_scanTargetId(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetsProxy_addTargetChangedListener")]
        public static extern void CSharp_IBrasatecTargetsProxy_addTargetChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetsProxy_createTarget")]
        public static extern IntPtr CSharp_IBrasatecTargetsProxy_createTarget(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetsProxy_getBrasatecTargets")]
        public static extern IntPtr CSharp_IBrasatecTargetsProxy_getBrasatecTargets(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetsProxy_getCurrentTarget")]
        public static extern IntPtr CSharp_IBrasatecTargetsProxy_getCurrentTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetsProxy_listSupportedTargetTypes")]
        public static extern IntPtr CSharp_IBrasatecTargetsProxy_listSupportedTargetTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetsProxy_removeTargetChangedListener")]
        public static extern void CSharp_IBrasatecTargetsProxy_removeTargetChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTargetsProxy_setTarget")]
        public static extern void CSharp_IBrasatecTargetsProxy_setTarget(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltCompensatorProxy_getBrasatecTiltCompensator")]
        public static extern IntPtr CSharp_IBrasatecTiltCompensatorProxy_getBrasatecTiltCompensator(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltCompensatorProxy_getEnabled")]
        public static extern bool CSharp_IBrasatecTiltCompensatorProxy_getEnabled(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltCompensatorProxy_setEnabled")]
        public static extern void CSharp_IBrasatecTiltCompensatorProxy_setEnabled(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltProxy_addTiltChangedListener")]
        public static extern void CSharp_IBrasatecTiltProxy_addTiltChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltProxy_addTiltStateChangedListener")]
        public static extern void CSharp_IBrasatecTiltProxy_addTiltStateChangedListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITiltStateChangedListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltProxy_getBrasatecTilt")]
        public static extern IntPtr CSharp_IBrasatecTiltProxy_getBrasatecTilt(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltProxy_getTilt")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.LevelTiltProxy CSharp_IBrasatecTiltProxy_getTilt(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltProxy_listSupportedTiltStates")]
        public static extern IntPtr CSharp_IBrasatecTiltProxy_listSupportedTiltStates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltProxy_removeTiltChangedListener")]
        public static extern void CSharp_IBrasatecTiltProxy_removeTiltChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltProxy_removeTiltStateChangedListener")]
        public static extern void CSharp_IBrasatecTiltProxy_removeTiltStateChangedListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITiltStateChangedListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltProxy_startStreamingTiltValues")]
        public static extern void CSharp_IBrasatecTiltProxy_startStreamingTiltValues(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTiltProxy_stopStreamingTiltValues")]
        public static extern void CSharp_IBrasatecTiltProxy_stopStreamingTiltValues(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_addTrackingObservationsListener")]
        public static extern void CSharp_IBrasatecTrackingProxy_addTrackingObservationsListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITrackingObservationsListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_addTrackingStateChangedListener")]
        public static extern void CSharp_IBrasatecTrackingProxy_addTrackingStateChangedListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITrackingStateChangedListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_getBrasatecTracking")]
        public static extern IntPtr CSharp_IBrasatecTrackingProxy_getBrasatecTracking(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_getTrackingState")]
        public static extern int CSharp_IBrasatecTrackingProxy_getTrackingState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_isTargetSupported")]
        public static extern bool CSharp_IBrasatecTrackingProxy_isTargetSupported(HandleRef jarg1, HandleRef jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_listSupportedTrackingModes")]
        public static extern IntPtr CSharp_IBrasatecTrackingProxy_listSupportedTrackingModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_removeTrackingObservationsListener")]
        public static extern void CSharp_IBrasatecTrackingProxy_removeTrackingObservationsListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITrackingObservationsListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_removeTrackingStateChangedListener")]
        public static extern void CSharp_IBrasatecTrackingProxy_removeTrackingStateChangedListener(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITrackingStateChangedListenerProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_startTracking")]
        public static extern void CSharp_IBrasatecTrackingProxy_startTracking(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_stopTracking")]
        public static extern void CSharp_IBrasatecTrackingProxy_stopTracking(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackingProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrasatecTrackingProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackLightProxy_getBrasatecTrackLight")]
        public static extern IntPtr CSharp_IBrasatecTrackLightProxy_getBrasatecTrackLight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackLightProxy_getTrackLightState")]
        public static extern int CSharp_IBrasatecTrackLightProxy_getTrackLightState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackLightProxy_listSupportedTrackLightStates")]
        public static extern IntPtr CSharp_IBrasatecTrackLightProxy_listSupportedTrackLightStates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackLightProxy_setTrackLightState")]
        public static extern void CSharp_IBrasatecTrackLightProxy_setTrackLightState(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrasatecTrackLightProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrasatecTrackLightProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimeto360MiniTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrimeto360MiniTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimeto360TargetProxy_getCheckIdMode")]
        public static extern int CSharp_IBrimeto360TargetProxy_getCheckIdMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimeto360TargetProxy_listSupportedCheckIdModes")]
        public static extern IntPtr CSharp_IBrimeto360TargetProxy_listSupportedCheckIdModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimeto360TargetProxy_setCheckIdMode")]
        public static extern void CSharp_IBrimeto360TargetProxy_setCheckIdMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimeto360TargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrimeto360TargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimetoMultiTrackMachineControlSwitchToTargetProxy_getPosition")]
        public static extern IntPtr CSharp_IBrimetoMultiTrackMachineControlSwitchToTargetProxy_getPosition(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimetoMultiTrackMachineControlSwitchToTargetProxy_setPosition")]
        public static extern void CSharp_IBrimetoMultiTrackMachineControlSwitchToTargetProxy_setPosition(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimetoMultiTrackMachineControlSwitchToTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrimetoMultiTrackMachineControlSwitchToTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimetoMultiTrackTargetProxy_getCheckIdMode")]
        public static extern int CSharp_IBrimetoMultiTrackTargetProxy_getCheckIdMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimetoMultiTrackTargetProxy_listSupportedCheckIdModes")]
        public static extern IntPtr CSharp_IBrimetoMultiTrackTargetProxy_listSupportedCheckIdModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimetoMultiTrackTargetProxy_setCheckIdMode")]
        public static extern void CSharp_IBrimetoMultiTrackTargetProxy_setCheckIdMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IBrimetoMultiTrackTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IBrimetoMultiTrackTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IButtonListenerProxy_director_connect")]
        public static extern void CSharp_IButtonListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IButtonListenerProxy.ButtonDownCallback jarg2, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IButtonListenerProxy.ButtonLongPressCallback jarg3, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IButtonListenerProxy.ButtonUpCallback jarg4);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IButtonListenerProxy_onButtonDown")]
        public static extern void CSharp_IButtonListenerProxy_onButtonDown(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IButtonListenerProxy_onButtonLongPressed")]
        public static extern void CSharp_IButtonListenerProxy_onButtonLongPressed(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IButtonListenerProxy_onButtonUp")]
        public static extern void CSharp_IButtonListenerProxy_onButtonUp(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationRequirementSlopeDistanceProxy_getCalibrationRequirementSlopeDistance")]
        public static extern IntPtr CSharp_ICalibrationRequirementSlopeDistanceProxy_getCalibrationRequirementSlopeDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationRequirementSlopeDistanceProxy_getSlopeDistanceMax")]
        public static extern double CSharp_ICalibrationRequirementSlopeDistanceProxy_getSlopeDistanceMax(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationRequirementSlopeDistanceProxy_getSlopeDistanceMin")]
        public static extern double CSharp_ICalibrationRequirementSlopeDistanceProxy_getSlopeDistanceMin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationRequirementSlopeDistanceProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ICalibrationRequirementSlopeDistanceProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationRequirementVerticalAngleProxy_getCalibrationRequirementVerticalAngle")]
        public static extern IntPtr CSharp_ICalibrationRequirementVerticalAngleProxy_getCalibrationRequirementVerticalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationRequirementVerticalAngleProxy_getVerticalAngleMax")]
        public static extern double CSharp_ICalibrationRequirementVerticalAngleProxy_getVerticalAngleMax(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationRequirementVerticalAngleProxy_getVerticalAngleMin")]
        public static extern double CSharp_ICalibrationRequirementVerticalAngleProxy_getVerticalAngleMin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationRequirementVerticalAngleProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ICalibrationRequirementVerticalAngleProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationResultCollimationErrorProxy_getCalibrationResultCollimationError")]
        public static extern IntPtr CSharp_ICalibrationResultCollimationErrorProxy_getCalibrationResultCollimationError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationResultCollimationErrorProxy_getCollimationError")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ICollimationErrorProxy CSharp_ICalibrationResultCollimationErrorProxy_getCollimationError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationResultCollimationErrorProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ICalibrationResultCollimationErrorProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationResultGHPLCollimationErrorProxy_getCalibrationResultGHPLCollimationError")]
        public static extern IntPtr CSharp_ICalibrationResultGHPLCollimationErrorProxy_getCalibrationResultGHPLCollimationError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationResultGHPLCollimationErrorProxy_getGHPLCollimationError")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ICollimationErrorProxy CSharp_ICalibrationResultGHPLCollimationErrorProxy_getGHPLCollimationError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationResultGHPLCollimationErrorProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ICalibrationResultGHPLCollimationErrorProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationResultTrunnionAxisErrorProxy_getCalibrationResultTrunnionAxisError")]
        public static extern IntPtr CSharp_ICalibrationResultTrunnionAxisErrorProxy_getCalibrationResultTrunnionAxisError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationResultTrunnionAxisErrorProxy_getTrunnionAxisError")]
        public static extern IntPtr CSharp_ICalibrationResultTrunnionAxisErrorProxy_getTrunnionAxisError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICalibrationResultTrunnionAxisErrorProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ICalibrationResultTrunnionAxisErrorProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICollimationAndTrunnionAxisErrorCalibrationProxy_getCollimationAndTrunnionAxisErrorCalibration")]
        public static extern IntPtr CSharp_ICollimationAndTrunnionAxisErrorCalibrationProxy_getCollimationAndTrunnionAxisErrorCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICollimationAndTrunnionAxisErrorCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ICollimationAndTrunnionAxisErrorCalibrationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICollimationErrorCalibrationProxy_getCollimationErrorCalibration")]
        public static extern IntPtr CSharp_ICollimationErrorCalibrationProxy_getCollimationErrorCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICollimationErrorCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ICollimationErrorCalibrationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICollimationErrorProxy_getHorizontalAngle")]
        public static extern double CSharp_ICollimationErrorProxy_getHorizontalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICollimationErrorProxy_getICollimationError")]
        public static extern IntPtr CSharp_ICollimationErrorProxy_getICollimationError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICollimationErrorProxy_getVerticalAngle")]
        public static extern double CSharp_ICollimationErrorProxy_getVerticalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ICollimationErrorProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ICollimationErrorProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDataListenerProxy_director_connect")]
        public static extern void CSharp_IDataListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IDataListenerProxy.SwigDelegateIDataListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDataListenerProxy_onDataUpdate")]
        public static extern void CSharp_IDataListenerProxy_onDataUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMax")]
        public static extern double CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMax(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMaxLimit")]
        public static extern double CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMaxLimit(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMin")]
        public static extern double CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMinLimit")]
        public static extern double CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMinLimit(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexAdvancedTargetProxy_isUsingWeakSignal")]
        public static extern bool CSharp_IDirectReflexAdvancedTargetProxy_isUsingWeakSignal(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexAdvancedTargetProxy_setDRSearchRangeMax")]
        public static extern void CSharp_IDirectReflexAdvancedTargetProxy_setDRSearchRangeMax(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexAdvancedTargetProxy_setDRSearchRangeMin")]
        public static extern void CSharp_IDirectReflexAdvancedTargetProxy_setDRSearchRangeMin(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexAdvancedTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IDirectReflexAdvancedTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexAdvancedTargetProxy_useWeakSignal")]
        public static extern void CSharp_IDirectReflexAdvancedTargetProxy_useWeakSignal(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexHighPowerLaserTargetProxy_getLaserOffset")]
        public static extern double CSharp_IDirectReflexHighPowerLaserTargetProxy_getLaserOffset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexHighPowerLaserTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IDirectReflexHighPowerLaserTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexTargetProxy_getLaserPointerActive")]
        public static extern bool CSharp_IDirectReflexTargetProxy_getLaserPointerActive(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexTargetProxy_getLaserPointerSupported")]
        public static extern bool CSharp_IDirectReflexTargetProxy_getLaserPointerSupported(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexTargetProxy_setLaserPointerActive")]
        public static extern void CSharp_IDirectReflexTargetProxy_setLaserPointerActive(HandleRef jarg1, bool jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDirectReflexTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IDirectReflexTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementBitmapProxy_getMaxBitmapHeight")]
        public static extern int CSharp_IDisplayElementBitmapProxy_getMaxBitmapHeight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementBitmapProxy_getMaxBitmapWidth")]
        public static extern int CSharp_IDisplayElementBitmapProxy_getMaxBitmapWidth(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementBitmapProxy_getStartPoint")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.PointProxy CSharp_IDisplayElementBitmapProxy_getStartPoint(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementBitmapProxy_setStartPoint")]
        public static extern void CSharp_IDisplayElementBitmapProxy_setStartPoint(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.PointProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementBitmapProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IDisplayElementBitmapProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementProxy_getBounds")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.RectangleProxy CSharp_IDisplayElementProxy_getBounds(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementProxy_getDisplayElementBitmap")]
        public static extern IntPtr CSharp_IDisplayElementProxy_getDisplayElementBitmap(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementProxy_getDisplayElementText")]
        public static extern IntPtr CSharp_IDisplayElementProxy_getDisplayElementText(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementTextProxy_getStartPoint")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.PointProxy CSharp_IDisplayElementTextProxy_getStartPoint(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementTextProxy_getText")]
        public static extern string CSharp_IDisplayElementTextProxy_getText(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementTextProxy_setStartPoint")]
        public static extern void CSharp_IDisplayElementTextProxy_setStartPoint(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.PointProxy jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementTextProxy_setText")]
        public static extern void CSharp_IDisplayElementTextProxy_setText(HandleRef jarg1, string jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDisplayElementTextProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IDisplayElementTextProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDistanceAccuracyObservationProxy_getSlopeDistanceAccuracy")]
        public static extern double CSharp_IDistanceAccuracyObservationProxy_getSlopeDistanceAccuracy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDistanceAccuracyObservationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IDistanceAccuracyObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDistanceObservationProxy_getSlopeDistance")]
        public static extern double CSharp_IDistanceObservationProxy_getSlopeDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDistanceObservationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IDistanceObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDistancePrecisionObservationProxy_getSlopeDistancePrecision")]
        public static extern double CSharp_IDistancePrecisionObservationProxy_getSlopeDistancePrecision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IDistancePrecisionObservationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IDistancePrecisionObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IdleAnglesChangedEventProxy_getAngles")]
        public static extern IntPtr CSharp_IdleAnglesChangedEventProxy_getAngles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IdleDataChangedEventProxy_getObservationContainer")]
        public static extern IntPtr CSharp_IdleDataChangedEventProxy_getObservationContainer(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IFieldCalibrationAutomaticProxy_getFieldCalibrationAutomatic")]
        public static extern IntPtr CSharp_IFieldCalibrationAutomaticProxy_getFieldCalibrationAutomatic(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IFieldCalibrationAutomaticProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IFieldCalibrationAutomaticProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IFieldCalibrationStatusObservationProxy_getFieldCalibrationStatus")]
        public static extern int CSharp_IFieldCalibrationStatusObservationProxy_getFieldCalibrationStatus(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IFieldCalibrationStatusObservationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IFieldCalibrationStatusObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IGreenHighPowerLaserCalibrationProxy_getGreenHighPowerLaserCalibration")]
        public static extern IntPtr CSharp_IGreenHighPowerLaserCalibrationProxy_getGreenHighPowerLaserCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IGreenHighPowerLaserCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IGreenHighPowerLaserCalibrationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IGreenHighPowerLaserCollimationErrorProxy_getGreenHighPowerLaserCollimationError")]
        public static extern IntPtr CSharp_IGreenHighPowerLaserCollimationErrorProxy_getGreenHighPowerLaserCollimationError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IGreenHighPowerLaserCollimationErrorProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IGreenHighPowerLaserCollimationErrorProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IGreenHighPowerLaserTargetProxy_getDistance")]
        public static extern double CSharp_IGreenHighPowerLaserTargetProxy_getDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IGreenHighPowerLaserTargetProxy_getLaserMode")]
        public static extern int CSharp_IGreenHighPowerLaserTargetProxy_getLaserMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IGreenHighPowerLaserTargetProxy_getState")]
        public static extern int CSharp_IGreenHighPowerLaserTargetProxy_getState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IGreenHighPowerLaserTargetProxy_setDistance")]
        public static extern void CSharp_IGreenHighPowerLaserTargetProxy_setDistance(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IGreenHighPowerLaserTargetProxy_setLaserMode")]
        public static extern void CSharp_IGreenHighPowerLaserTargetProxy_setLaserMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IGreenHighPowerLaserTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IGreenHighPowerLaserTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IIdleAnglesChangedListenerProxy_director_connect")]
        public static extern void CSharp_IIdleAnglesChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IIdleAnglesChangedListenerProxy.SwigDelegateIIdleAnglesChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IIdleAnglesChangedListenerProxy_onIdleAnglesChanged")]
        public static extern void CSharp_IIdleAnglesChangedListenerProxy_onIdleAnglesChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IIdleDataChangedListenerProxy_director_connect")]
        public static extern void CSharp_IIdleDataChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IIdleDataChangedListenerProxy.SwigDelegateIIdleDataChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IIdleDataChangedListenerProxy_onIdleDataChanged")]
        public static extern void CSharp_IIdleDataChangedListenerProxy_onIdleDataChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IImitationTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IImitationTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentAccuracyTotalStationProxy_getEDMAccuracyAdditionConstant")]
        public static extern double CSharp_IInstrumentAccuracyTotalStationProxy_getEDMAccuracyAdditionConstant(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentAccuracyTotalStationProxy_getEDMAccuracyScaleFactor")]
        public static extern double CSharp_IInstrumentAccuracyTotalStationProxy_getEDMAccuracyScaleFactor(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentAccuracyTotalStationProxy_getHorizontalAngleAccuracy")]
        public static extern double CSharp_IInstrumentAccuracyTotalStationProxy_getHorizontalAngleAccuracy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentAccuracyTotalStationProxy_getInstrumentAccuracyTotalStation")]
        public static extern nint CSharp_IInstrumentAccuracyTotalStationProxy_getInstrumentAccuracyTotalStation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentAccuracyTotalStationProxy_getVerticalAngleAccuracy")]
        public static extern double CSharp_IInstrumentAccuracyTotalStationProxy_getVerticalAngleAccuracy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentAccuracyTotalStationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IInstrumentAccuracyTotalStationProxy_SWIGUpcast(nint jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentEdmRangeTotalStationProxy_getEdmRangeMaximum")]
        public static extern double CSharp_IInstrumentEdmRangeTotalStationProxy_getEdmRangeMaximum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentEdmRangeTotalStationProxy_getEdmRangeMinimum")]
        public static extern double CSharp_IInstrumentEdmRangeTotalStationProxy_getEdmRangeMinimum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentEdmRangeTotalStationProxy_getInstrumentEdmRangeTotalStation")]
        public static extern nint CSharp_IInstrumentEdmRangeTotalStationProxy_getInstrumentEdmRangeTotalStation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentEdmRangeTotalStationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IInstrumentEdmRangeTotalStationProxy_SWIGUpcast(nint jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IInstrumentTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IInstrumentTargetProxy_SWIGUpcast(nint jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnPresetDirectionProxy_getDirectionPreset")]
        public static extern int CSharp_IJoystickTurnPresetDirectionProxy_getDirectionPreset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnPresetDirectionProxy_getMaximumSpeed")]
        public static extern double CSharp_IJoystickTurnPresetDirectionProxy_getMaximumSpeed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnPresetDirectionProxy_getSpeed")]
        public static extern double CSharp_IJoystickTurnPresetDirectionProxy_getSpeed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnPresetDirectionProxy_setDirectionPreset")]
        public static extern void CSharp_IJoystickTurnPresetDirectionProxy_setDirectionPreset(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnPresetDirectionProxy_setSpeed")]
        public static extern void CSharp_IJoystickTurnPresetDirectionProxy_setSpeed(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnPresetDirectionProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IJoystickTurnPresetDirectionProxy_SWIGUpcast(nint jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnProxy_getJoystickTurnPresetDirection")]
        public static extern nint CSharp_IJoystickTurnProxy_getJoystickTurnPresetDirection(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnProxy_getJoystickTurnType")]
        public static extern int CSharp_IJoystickTurnProxy_getJoystickTurnType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnProxy_getJoystickTurnVariableDirection")]
        public static extern nint CSharp_IJoystickTurnProxy_getJoystickTurnVariableDirection(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnVariableDirectionProxy_getHorizontalSpeed")]
        public static extern double CSharp_IJoystickTurnVariableDirectionProxy_getHorizontalSpeed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnVariableDirectionProxy_getMaximumSpeed")]
        public static extern double CSharp_IJoystickTurnVariableDirectionProxy_getMaximumSpeed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnVariableDirectionProxy_getVerticalSpeed")]
        public static extern double CSharp_IJoystickTurnVariableDirectionProxy_getVerticalSpeed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnVariableDirectionProxy_setHorizontalSpeed")]
        public static extern void CSharp_IJoystickTurnVariableDirectionProxy_setHorizontalSpeed(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnVariableDirectionProxy_setVerticalSpeed")]
        public static extern void CSharp_IJoystickTurnVariableDirectionProxy_setVerticalSpeed(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IJoystickTurnVariableDirectionProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IJoystickTurnVariableDirectionProxy_SWIGUpcast(nint jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILaserCalibrationProxy_getLaserCalibration")]
        public static extern IntPtr CSharp_ILaserCalibrationProxy_getLaserCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILaserCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ILaserCalibrationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILaserFocusCalibrationProxy_getLaserFocusCalibration")]
        public static extern IntPtr CSharp_ILaserFocusCalibrationProxy_getLaserFocusCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILaserFocusCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ILaserFocusCalibrationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILaserHighPowerRuntimeInfoProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ILaserHighPowerRuntimeInfoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILaserLowPowerRuntimeInfoProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ILaserLowPowerRuntimeInfoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILaserNeedsServiceInfoProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ILaserNeedsServiceInfoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILaserPointerAdvancedTargetProxy_getLaserPointerAdvancedOperationMode")]
        public static extern int CSharp_ILaserPointerAdvancedTargetProxy_getLaserPointerAdvancedOperationMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILaserPointerAdvancedTargetProxy_setLaserPointerAdvancedOperationMode")]
        public static extern void CSharp_ILaserPointerAdvancedTargetProxy_setLaserPointerAdvancedOperationMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILaserPointerAdvancedTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ILaserPointerAdvancedTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILongLongServiceInfo_getValue")]
        public static extern long CSharp_ILongLongServiceInfo_getValue(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ILongServiceInfo_getValue")]
        public static extern int CSharp_ILongServiceInfo_getValue(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterAngleProxy_getAngles")]
        public static extern IntPtr CSharp_IMeasurementParameterAngleProxy_getAngles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterAngleProxy_setAngles")]
        public static extern void CSharp_IMeasurementParameterAngleProxy_setAngles(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterAngleProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IMeasurementParameterAngleProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterDistancePrecisionProxy_getStandardDeviation")]
        public static extern double CSharp_IMeasurementParameterDistancePrecisionProxy_getStandardDeviation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterDistancePrecisionProxy_getStandardDeviationMaxLimit")]
        public static extern double CSharp_IMeasurementParameterDistancePrecisionProxy_getStandardDeviationMaxLimit(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterDistancePrecisionProxy_getStandardDeviationMinLimit")]
        public static extern double CSharp_IMeasurementParameterDistancePrecisionProxy_getStandardDeviationMinLimit(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterDistancePrecisionProxy_setStandardDeviation")]
        public static extern void CSharp_IMeasurementParameterDistancePrecisionProxy_setStandardDeviation(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterDistancePrecisionProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IMeasurementParameterDistancePrecisionProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterDistanceProxy_getSlopeDistance")]
        public static extern double CSharp_IMeasurementParameterDistanceProxy_getSlopeDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterDistanceProxy_getTolerance")]
        public static extern double CSharp_IMeasurementParameterDistanceProxy_getTolerance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterDistanceProxy_setSlopeDistance")]
        public static extern void CSharp_IMeasurementParameterDistanceProxy_setSlopeDistance(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterDistanceProxy_setTolerance")]
        public static extern void CSharp_IMeasurementParameterDistanceProxy_setTolerance(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterDistanceProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IMeasurementParameterDistanceProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterEdmTimeoutProxy_getEdmTimeout")]
        public static extern int CSharp_IMeasurementParameterEdmTimeoutProxy_getEdmTimeout(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterEdmTimeoutProxy_getEdmTimeoutMaxLimit")]
        public static extern int CSharp_IMeasurementParameterEdmTimeoutProxy_getEdmTimeoutMaxLimit(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterEdmTimeoutProxy_getEdmTimeoutMinLimit")]
        public static extern int CSharp_IMeasurementParameterEdmTimeoutProxy_getEdmTimeoutMinLimit(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterEdmTimeoutProxy_setEdmTimeout")]
        public static extern void CSharp_IMeasurementParameterEdmTimeoutProxy_setEdmTimeout(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterEdmTimeoutProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IMeasurementParameterEdmTimeoutProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterModeProxy_getMode")]
        public static extern int CSharp_IMeasurementParameterModeProxy_getMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterModeProxy_isMeasurementModeSupported")]
        public static extern bool CSharp_IMeasurementParameterModeProxy_isMeasurementModeSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterModeProxy_listSupportedMeasurementModes")]
        public static extern IntPtr CSharp_IMeasurementParameterModeProxy_listSupportedMeasurementModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterModeProxy_setMode")]
        public static extern void CSharp_IMeasurementParameterModeProxy_setMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterModeProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IMeasurementParameterModeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterPointListProxy_getPointList")]
        public static extern IntPtr CSharp_IMeasurementParameterPointListProxy_getPointList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterPointListProxy_setPointList")]
        public static extern void CSharp_IMeasurementParameterPointListProxy_setPointList(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterPointListProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IMeasurementParameterPointListProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterProxy_getMeasurementParameterAngle")]
        public static extern IntPtr CSharp_IMeasurementParameterProxy_getMeasurementParameterAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterProxy_getMeasurementParameterDistance")]
        public static extern IntPtr CSharp_IMeasurementParameterProxy_getMeasurementParameterDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterProxy_getMeasurementParameterDistancePrecision")]
        public static extern IntPtr CSharp_IMeasurementParameterProxy_getMeasurementParameterDistancePrecision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterProxy_getMeasurementParameterEdmTimeout")]
        public static extern IntPtr CSharp_IMeasurementParameterProxy_getMeasurementParameterEdmTimeout(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterProxy_getMeasurementParameterMode")]
        public static extern IntPtr CSharp_IMeasurementParameterProxy_getMeasurementParameterMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterProxy_getMeasurementParameterPointList")]
        public static extern IntPtr CSharp_IMeasurementParameterProxy_getMeasurementParameterPointList(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementParameterProxy_getMeasurementParameterType")]
        public static extern int CSharp_IMeasurementParameterProxy_getMeasurementParameterType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementStateChangedListenerProxy_director_connect")]
        public static extern void CSharp_IMeasurementStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IMeasurementStateChangedListenerProxy.SwigDelegateIMeasurementStateChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IMeasurementStateChangedListenerProxy_measurementStateChanged")]
        public static extern void CSharp_IMeasurementStateChangedListenerProxy_measurementStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_INextServiceDateInfoProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_INextServiceDateInfoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_InstrumentFaceVector_getitem")]
        public static extern int CSharp_InstrumentFaceVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_InstrumentFaceVector_size")]
        public static extern uint CSharp_InstrumentFaceVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IntVectorTS_getitem")]
        public static extern int CSharp_IntVectorTS_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IntVectorTS_size")]
        public static extern uint CSharp_IntVectorTS_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_InvalidTrackingObservationsExceptionProxy_isTargetLostOnMeasurement")]
        public static extern bool CSharp_InvalidTrackingObservationsExceptionProxy_isTargetLostOnMeasurement(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_InvalidTrackingObservationsExceptionProxy_isTiltOutOfRange")]
        public static extern bool CSharp_InvalidTrackingObservationsExceptionProxy_isTiltOutOfRange(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_InvalidTrackingObservationsExceptionProxy_isWrongTargetDistance")]
        public static extern bool CSharp_InvalidTrackingObservationsExceptionProxy_isWrongTargetDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_InvalidTrackingObservationsExceptionProxy_multipleReflectiveObjectsDetected")]
        public static extern bool CSharp_InvalidTrackingObservationsExceptionProxy_multipleReflectiveObjectsDetected(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_InvalidTrackingObservationsExceptionProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr CSharp_InvalidTrackingObservationsExceptionProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IObservationVector_getitem")]
        public static extern IntPtr CSharp_IObservationVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IObservationVector_size")]
        public static extern uint CSharp_IObservationVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IOpticalCollimationErrorProxy_getOpticalCollimationError")]
        public static extern IntPtr CSharp_IOpticalCollimationErrorProxy_getOpticalCollimationError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IOpticalCollimationErrorProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr CSharp_IOpticalCollimationErrorProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrism360DegreeTargetProxy_getTargetLockMode")]
        public static extern int CSharp_IPrism360DegreeTargetProxy_getTargetLockMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrism360DegreeTargetProxy_listSupportedTargetLockModes")]
        public static extern IntPtr CSharp_IPrism360DegreeTargetProxy_listSupportedTargetLockModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrism360DegreeTargetProxy_setTargetLockMode")]
        public static extern void CSharp_IPrism360DegreeTargetProxy_setTargetLockMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrism360DegreeTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IPrism360DegreeTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismAdvancedTargetProxy_getState")]
        public static extern int CSharp_IPrismAdvancedTargetProxy_getState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismAdvancedTargetProxy_getWorkingMode")]
        public static extern int CSharp_IPrismAdvancedTargetProxy_getWorkingMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismAdvancedTargetProxy_listSupportedWorkingModes")]
        public static extern IntPtr CSharp_IPrismAdvancedTargetProxy_listSupportedWorkingModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismAdvancedTargetProxy_setWorkingMode")]
        public static extern void CSharp_IPrismAdvancedTargetProxy_setWorkingMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismAdvancedTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IPrismAdvancedTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismIdTargetProxy_getTargetId")]
        public static extern int CSharp_IPrismIdTargetProxy_getTargetId(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismIdTargetProxy_listSupportedTargetIds")]
        public static extern IntPtr CSharp_IPrismIdTargetProxy_listSupportedTargetIds(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismIdTargetProxy_setTargetId")]
        public static extern void CSharp_IPrismIdTargetProxy_setTargetId(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismIdTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IPrismIdTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismWithSizeTargetProxy_getTargetSize")]
        public static extern double CSharp_IPrismWithSizeTargetProxy_getTargetSize(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismWithSizeTargetProxy_setTargetSize")]
        public static extern void CSharp_IPrismWithSizeTargetProxy_setTargetSize(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IPrismWithSizeTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IPrismWithSizeTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRadioConfigurationTSProxy_GetChannel")]
        public static extern int CSharp_IRadioConfigurationTSProxy_GetChannel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRadioConfigurationTSProxy_GetChannelMax")]
        public static extern int CSharp_IRadioConfigurationTSProxy_GetChannelMax(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRadioConfigurationTSProxy_GetChannelMin")]
        public static extern int CSharp_IRadioConfigurationTSProxy_GetChannelMin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRadioConfigurationTSProxy_GetNetworkId")]
        public static extern int CSharp_IRadioConfigurationTSProxy_GetNetworkId(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRadioConfigurationTSProxy_GetNetworkIdMax")]
        public static extern int CSharp_IRadioConfigurationTSProxy_GetNetworkIdMax(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRadioConfigurationTSProxy_GetNetworkIdMin")]
        public static extern int CSharp_IRadioConfigurationTSProxy_GetNetworkIdMin(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRadioConfigurationTSProxy_GetRadioMode")]
        public static extern int CSharp_IRadioConfigurationTSProxy_GetRadioMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRadioConfigurationTSProxy_SetChannel")]
        public static extern void CSharp_IRadioConfigurationTSProxy_SetChannel(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRadioConfigurationTSProxy_SetNetworkId")]
        public static extern void CSharp_IRadioConfigurationTSProxy_SetNetworkId(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IReflectiveFoilStickerTargetProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IReflectiveFoilStickerTargetProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRuntimeInfoProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IRuntimeInfoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IRuntimeLeftInfoProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IRuntimeLeftInfoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchObservationsListenerProxy_director_connect")]
        public static extern void CSharp_ISearchObservationsListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ISearchObservationsListenerProxy.ObservationSearchCallback jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchObservationsListenerProxy_observationSearch")]
        public static extern void CSharp_ISearchObservationsListenerProxy_observationSearch(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterAbsoluteAnglesProxy_getHorizontalStartAngle")]
        public static extern double CSharp_ISearchParameterAbsoluteAnglesProxy_getHorizontalStartAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterAbsoluteAnglesProxy_getHorizontalStopAngle")]
        public static extern double CSharp_ISearchParameterAbsoluteAnglesProxy_getHorizontalStopAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterAbsoluteAnglesProxy_getVerticalAngle")]
        public static extern double CSharp_ISearchParameterAbsoluteAnglesProxy_getVerticalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterAbsoluteAnglesProxy_setHorizontalStartAngle")]
        public static extern void CSharp_ISearchParameterAbsoluteAnglesProxy_setHorizontalStartAngle(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterAbsoluteAnglesProxy_setHorizontalStopAngle")]
        public static extern void CSharp_ISearchParameterAbsoluteAnglesProxy_setHorizontalStopAngle(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterAbsoluteAnglesProxy_setVerticalAngle")]
        public static extern void CSharp_ISearchParameterAbsoluteAnglesProxy_setVerticalAngle(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterAbsoluteAnglesProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ISearchParameterAbsoluteAnglesProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterHorizontalAngleProxy_getHorizontalAngle")]
        public static extern double CSharp_ISearchParameterHorizontalAngleProxy_getHorizontalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterHorizontalAngleProxy_getHorizontalAngleMaximum")]
        public static extern double CSharp_ISearchParameterHorizontalAngleProxy_getHorizontalAngleMaximum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterHorizontalAngleProxy_getHorizontalAngleMinimum")]
        public static extern double CSharp_ISearchParameterHorizontalAngleProxy_getHorizontalAngleMinimum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterHorizontalAngleProxy_setHorizontalAngle")]
        public static extern void CSharp_ISearchParameterHorizontalAngleProxy_setHorizontalAngle(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterHorizontalAngleProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ISearchParameterHorizontalAngleProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterModeProxy_getSearchMode")]
        public static extern int CSharp_ISearchParameterModeProxy_getSearchMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterModeProxy_listSupportedSearchModes")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.SearchModeVector CSharp_ISearchParameterModeProxy_listSupportedSearchModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterModeProxy_setSearchMode")]
        public static extern void CSharp_ISearchParameterModeProxy_setSearchMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterModeProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ISearchParameterModeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterProxy_getSearchParameterAbsoluteAngles")]
        public static extern IntPtr CSharp_ISearchParameterProxy_getSearchParameterAbsoluteAngles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterProxy_getSearchParameterHorizontalAngle")]
        public static extern IntPtr CSharp_ISearchParameterProxy_getSearchParameterHorizontalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterProxy_getSearchParameterMode")]
        public static extern IntPtr CSharp_ISearchParameterProxy_getSearchParameterMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterProxy_getSearchParameterRelativeAngles")]
        public static extern IntPtr CSharp_ISearchParameterProxy_getSearchParameterRelativeAngles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterProxy_getSearchParameterTargetMode")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ISearchParameterTargetModeProxy CSharp_ISearchParameterProxy_getSearchParameterTargetMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterProxy_getSearchParameterView")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ISearchParameterViewProxy CSharp_ISearchParameterProxy_getSearchParameterView(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterRelativeAnglesProxy_getHorizontalAngle")]
        public static extern double CSharp_ISearchParameterRelativeAnglesProxy_getHorizontalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterRelativeAnglesProxy_getHorizontalAngleMaximum")]
        public static extern double CSharp_ISearchParameterRelativeAnglesProxy_getHorizontalAngleMaximum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterRelativeAnglesProxy_getHorizontalAngleMinimum")]
        public static extern double CSharp_ISearchParameterRelativeAnglesProxy_getHorizontalAngleMinimum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterRelativeAnglesProxy_getVerticalAngle")]
        public static extern double CSharp_ISearchParameterRelativeAnglesProxy_getVerticalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterRelativeAnglesProxy_getVerticalAngleMaximum")]
        public static extern double CSharp_ISearchParameterRelativeAnglesProxy_getVerticalAngleMaximum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterRelativeAnglesProxy_getVerticalAngleMinimum")]
        public static extern double CSharp_ISearchParameterRelativeAnglesProxy_getVerticalAngleMinimum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterRelativeAnglesProxy_setHorizontalAngle")]
        public static extern void CSharp_ISearchParameterRelativeAnglesProxy_setHorizontalAngle(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterRelativeAnglesProxy_setVerticalAngle")]
        public static extern void CSharp_ISearchParameterRelativeAnglesProxy_setVerticalAngle(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterRelativeAnglesProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ISearchParameterRelativeAnglesProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterTargetModeProxy_getTargetMode")]
        public static extern int CSharp_ISearchParameterTargetModeProxy_getTargetMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterTargetModeProxy_setTargetMode")]
        public static extern void CSharp_ISearchParameterTargetModeProxy_setTargetMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterTargetModeProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ISearchParameterTargetModeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterViewProxy_getSearchView")]
        public static extern int CSharp_ISearchParameterViewProxy_getSearchView(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterViewProxy_setSearchView")]
        public static extern void CSharp_ISearchParameterViewProxy_setSearchView(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchParameterViewProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ISearchParameterViewProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchProgressListenerProxy_director_connect")]
        public static extern void CSharp_ISearchProgressListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ISearchProgressListenerProxy.SwigDelegateISearchProgressListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchProgressListenerProxy_searchProgressChanged")]
        public static extern void CSharp_ISearchProgressListenerProxy_searchProgressChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchStateChangedListenerProxy_director_connect")]
        public static extern void CSharp_ISearchStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ISearchStateChangedListenerProxy.SwigDelegateISearchStateChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ISearchStateChangedListenerProxy_searchStateChanged")]
        public static extern void CSharp_ISearchStateChangedListenerProxy_searchStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServiceInfoProxy_getLaserHighPowerRuntimeInfo")]
        public static extern IntPtr CSharp_IServiceInfoProxy_getLaserHighPowerRuntimeInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServiceInfoProxy_getLaserLowPowerRuntimeInfo")]
        public static extern IntPtr CSharp_IServiceInfoProxy_getLaserLowPowerRuntimeInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServiceInfoProxy_getLaserNeedsServiceInfo")]
        public static extern IntPtr CSharp_IServiceInfoProxy_getLaserNeedsServiceInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServiceInfoProxy_getNextServiceDateInfo")]
        public static extern IntPtr CSharp_IServiceInfoProxy_getNextServiceDateInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServiceInfoProxy_getRuntimeInfo")]
        public static extern IntPtr CSharp_IServiceInfoProxy_getRuntimeInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServiceInfoProxy_getRuntimeLeftInfo")]
        public static extern IntPtr CSharp_IServiceInfoProxy_getRuntimeLeftInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServiceInfoProxy_getServiceRequiredInfo")]
        public static extern IntPtr CSharp_IServiceInfoProxy_getServiceRequiredInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServiceRequiredInfoProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IServiceRequiredInfoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterDistanceMetersProxy_getDistanceMeters")]
        public static extern double CSharp_IServoFocusAdvancedParameterDistanceMetersProxy_getDistanceMeters(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterDistanceMetersProxy_setDistanceMeters")]
        public static extern void CSharp_IServoFocusAdvancedParameterDistanceMetersProxy_setDistanceMeters(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterDistanceMetersProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IServoFocusAdvancedParameterDistanceMetersProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterFocusModeProxy_getMode")]
        public static extern int CSharp_IServoFocusAdvancedParameterFocusModeProxy_getMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterFocusModeProxy_isSupported")]
        public static extern bool CSharp_IServoFocusAdvancedParameterFocusModeProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterFocusModeProxy_listSupportedFocusModes")]
        public static extern IntPtr CSharp_IServoFocusAdvancedParameterFocusModeProxy_listSupportedFocusModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterFocusModeProxy_setMode")]
        public static extern void CSharp_IServoFocusAdvancedParameterFocusModeProxy_setMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterFocusModeProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IServoFocusAdvancedParameterFocusModeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterPositionStepProxy_getMaximumPositionStep")]
        public static extern int CSharp_IServoFocusAdvancedParameterPositionStepProxy_getMaximumPositionStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterPositionStepProxy_getMinimumPositionStep")]
        public static extern int CSharp_IServoFocusAdvancedParameterPositionStepProxy_getMinimumPositionStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterPositionStepProxy_getPositionStep")]
        public static extern int CSharp_IServoFocusAdvancedParameterPositionStepProxy_getPositionStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterPositionStepProxy_setPositionStep")]
        public static extern void CSharp_IServoFocusAdvancedParameterPositionStepProxy_setPositionStep(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterPositionStepProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_IServoFocusAdvancedParameterPositionStepProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterProxy_getServoFocusAdvancedParameterDistanceMeters")]
        public static extern IntPtr CSharp_IServoFocusAdvancedParameterProxy_getServoFocusAdvancedParameterDistanceMeters(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterProxy_getServoFocusAdvancedParameterFocusMode")]
        public static extern IntPtr CSharp_IServoFocusAdvancedParameterProxy_getServoFocusAdvancedParameterFocusMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterProxy_getServoFocusAdvancedParameterPositionStep")]
        public static extern IntPtr CSharp_IServoFocusAdvancedParameterProxy_getServoFocusAdvancedParameterPositionStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusAdvancedParameterProxy_getServoFocusParameterType")]
        public static extern int CSharp_IServoFocusAdvancedParameterProxy_getServoFocusParameterType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusChangedListenerProxy_director_connect")]
        public static extern void CSharp_IServoFocusChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IServoFocusChangedListenerProxy.SwigDelegateIServoFocusChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusChangedListenerProxy_servoFocusChanged")]
        public static extern void CSharp_IServoFocusChangedListenerProxy_servoFocusChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusStateChangedListenerProxy_director_connect")]
        public static extern void CSharp_IServoFocusStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IServoFocusStateChangedListenerProxy.SwigDelegateIServoFocusStateChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IServoFocusStateChangedListenerProxy_servoFocusStateChanged")]
        public static extern void CSharp_IServoFocusStateChangedListenerProxy_servoFocusStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IStatusLightConfigurationProxy_getBrightness")]
        public static extern int CSharp_IStatusLightConfigurationProxy_getBrightness(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IStatusLightConfigurationProxy_getLightState")]
        public static extern int CSharp_IStatusLightConfigurationProxy_getLightState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IStatusLightConfigurationProxy_getLightType")]
        public static extern int CSharp_IStatusLightConfigurationProxy_getLightType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IStatusLightConfigurationProxy_listSupportedStatusLightStates")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.StatusLightStateVector CSharp_IStatusLightConfigurationProxy_listSupportedStatusLightStates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IStatusLightConfigurationProxy_setBrightness")]
        public static extern void CSharp_IStatusLightConfigurationProxy_setBrightness(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_IStatusLightConfigurationProxy_setLightState")]
        public static extern void CSharp_IStatusLightConfigurationProxy_setLightState(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetAimingParameterKnobSpeedProxy_getKnobSpeedMode")]
        public static extern int CSharp_ITargetAimingParameterKnobSpeedProxy_getKnobSpeedMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetAimingParameterKnobSpeedProxy_setKnobSpeedMode")]
        public static extern void CSharp_ITargetAimingParameterKnobSpeedProxy_setKnobSpeedMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetAimingParameterKnobSpeedProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ITargetAimingParameterKnobSpeedProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetAimingParameterLostTargetFollowTimeProxy_getLostTargetFollowTime")]
        public static extern double CSharp_ITargetAimingParameterLostTargetFollowTimeProxy_getLostTargetFollowTime(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetAimingParameterLostTargetFollowTimeProxy_setLostTargetFollowTime")]
        public static extern void CSharp_ITargetAimingParameterLostTargetFollowTimeProxy_setLostTargetFollowTime(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetAimingParameterLostTargetFollowTimeProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ITargetAimingParameterLostTargetFollowTimeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetAimingParameterProxy_getTargetAimingParameterKnobSpeed")]
        public static extern IntPtr CSharp_ITargetAimingParameterProxy_getTargetAimingParameterKnobSpeed(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetAimingParameterProxy_getTargetAimingParameterLostTargetFollowTime")]
        public static extern IntPtr CSharp_ITargetAimingParameterProxy_getTargetAimingParameterLostTargetFollowTime(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetAimingParameterProxy_getTargetAimingParameterType")]
        public static extern int CSharp_ITargetAimingParameterProxy_getTargetAimingParameterType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetChangedListenerProxy_director_connect")]
        public static extern void CSharp_ITargetChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITargetChangedListenerProxy.SwigDelegateITargetChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetChangedListenerProxy_targetChanged")]
        public static extern void CSharp_ITargetChangedListenerProxy_targetChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getBrimeto360Target")]
        public static extern IntPtr CSharp_ITargetProxy_getBrimeto360Target(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getBrimetoMultiTrackMachineControlSwitchToTarget")]
        public static extern IntPtr CSharp_ITargetProxy_getBrimetoMultiTrackMachineControlSwitchToTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getBrimetoMultiTrackTarget")]
        public static extern IntPtr CSharp_ITargetProxy_getBrimetoMultiTrackTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getDirectReflexAdvancedTarget")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IDirectReflexAdvancedTargetProxy CSharp_ITargetProxy_getDirectReflexAdvancedTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getDirectReflexHighPowerLaserTarget")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IDirectReflexHighPowerLaserTargetProxy CSharp_ITargetProxy_getDirectReflexHighPowerLaserTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getDirectReflexTarget")]
        public static extern IntPtr CSharp_ITargetProxy_getDirectReflexTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getGreenHighPowerLaserTarget")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IGreenHighPowerLaserTargetProxy CSharp_ITargetProxy_getGreenHighPowerLaserTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getLaserPointerAdvancedTarget")]
        public static extern IntPtr CSharp_ITargetProxy_getLaserPointerAdvancedTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getPrism360DegreeTarget")]
        public static extern IntPtr CSharp_ITargetProxy_getPrism360DegreeTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getPrismAdvancedTarget")]
        public static extern IntPtr CSharp_ITargetProxy_getPrismAdvancedTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getPrismIdTarget")]
        public static extern IntPtr CSharp_ITargetProxy_getPrismIdTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getPrismWithSizeTarget")]
        public static extern IntPtr CSharp_ITargetProxy_getPrismWithSizeTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITargetProxy_getTargetType")]
        public static extern int CSharp_ITargetProxy_getTargetType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITiltStateChangedListenerProxy_director_connect")]
        public static extern void CSharp_ITiltStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITiltStateChangedListenerProxy.TiltStateChangedCallback jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITiltStateChangedListenerProxy_tiltStateChanged")]
        public static extern void CSharp_ITiltStateChangedListenerProxy_tiltStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITimeObservationProxy_getTickCount")]
        public static extern long CSharp_ITimeObservationProxy_getTickCount(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITimeObservationProxy_getTimeUtc")]
        public static extern double CSharp_ITimeObservationProxy_getTimeUtc(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITimeObservationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ITimeObservationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrackerCollimationErrorProxy_getTrackerCollimationError")]
        public static extern IntPtr CSharp_ITrackerCollimationErrorProxy_getTrackerCollimationError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrackerCollimationErrorProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ITrackerCollimationErrorProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrackingObservationsListenerProxy_director_connect")]
        public static extern void CSharp_ITrackingObservationsListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITrackingObservationsListenerProxy.SwigDelegateITrackingObservationsListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrackingObservationsListenerProxy_observationTracked")]
        public static extern void CSharp_ITrackingObservationsListenerProxy_observationTracked(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrackingStateChangedListenerProxy_director_connect")]
        public static extern void CSharp_ITrackingStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITrackingStateChangedListenerProxy.SwigDelegateITrackingStateChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrackingStateChangedListenerProxy_trackingStateChanged")]
        public static extern void CSharp_ITrackingStateChangedListenerProxy_trackingStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrunnionAxisErrorCalibrationProxy_getTrunnionAxisErrorCalibration")]
        public static extern IntPtr CSharp_ITrunnionAxisErrorCalibrationProxy_getTrunnionAxisErrorCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrunnionAxisErrorCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ITrunnionAxisErrorCalibrationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrunnionAxisErrorProxy_getAngle")]
        public static extern double CSharp_ITrunnionAxisErrorProxy_getAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrunnionAxisErrorProxy_getTrunnionAxisError")]
        public static extern IntPtr CSharp_ITrunnionAxisErrorProxy_getTrunnionAxisError(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITrunnionAxisErrorProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ITrunnionAxisErrorProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITSObservationProxy_getAngleAccuracyObservation")]
        public static extern IntPtr CSharp_ITSObservationProxy_getAngleAccuracyObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITSObservationProxy_getAngleObservation")]
        public static extern IntPtr CSharp_ITSObservationProxy_getAngleObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITSObservationProxy_getAnglePrecisionObservation")]
        public static extern IntPtr CSharp_ITSObservationProxy_getAnglePrecisionObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITSObservationProxy_getDistanceAccuracyObservation")]
        public static extern IntPtr CSharp_ITSObservationProxy_getDistanceAccuracyObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITSObservationProxy_getDistanceObservation")]
        public static extern IntPtr CSharp_ITSObservationProxy_getDistanceObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITSObservationProxy_getDistancePrecisionObservation")]
        public static extern IntPtr CSharp_ITSObservationProxy_getDistancePrecisionObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITSObservationProxy_getFieldCalibrationStatusObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IFieldCalibrationStatusObservationProxy CSharp_ITSObservationProxy_getFieldCalibrationStatusObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITSObservationProxy_getObservationType")]
        public static extern int CSharp_ITSObservationProxy_getObservationType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITSObservationProxy_getTiltObservation")]
        public static extern IntPtr CSharp_ITSObservationProxy_getTiltObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITSObservationProxy_getTimeObservation")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITimeObservationProxy CSharp_ITSObservationProxy_getTimeObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurningStateChangedListenerProxy_director_connect")]
        public static extern void CSharp_ITurningStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITurningStateChangedListenerProxy.SwigDelegateITurningStateChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterAngleProxy_getAngles")]
        public static extern IntPtr CSharp_ITurnToParameterAngleProxy_getAngles(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterAngleProxy_setAngles")]
        public static extern void CSharp_ITurnToParameterAngleProxy_setAngles(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterAngleProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ITurnToParameterAngleProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterHorizontalAngleProxy_getHorizontalAngle")]
        public static extern double CSharp_ITurnToParameterHorizontalAngleProxy_getHorizontalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterHorizontalAngleProxy_setHorizontalAngle")]
        public static extern void CSharp_ITurnToParameterHorizontalAngleProxy_setHorizontalAngle(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterHorizontalAngleProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ITurnToParameterHorizontalAngleProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterProxy_getTurnToParameterAngle")]
        public static extern IntPtr CSharp_ITurnToParameterProxy_getTurnToParameterAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterProxy_getTurnToParameterHorizontalAngle")]
        public static extern IntPtr CSharp_ITurnToParameterProxy_getTurnToParameterHorizontalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterProxy_getTurnToParameterType")]
        public static extern int CSharp_ITurnToParameterProxy_getTurnToParameterType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterProxy_getTurnToParameterVerticalAngle")]
        public static extern IntPtr CSharp_ITurnToParameterProxy_getTurnToParameterVerticalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterVerticalAngleProxy_getTurnToParameterType")]
        public static extern int CSharp_ITurnToParameterVerticalAngleProxy_getTurnToParameterType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterVerticalAngleProxy_getVerticalAngle")]
        public static extern double CSharp_ITurnToParameterVerticalAngleProxy_getVerticalAngle(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterVerticalAngleProxy_setVerticalAngle")]
        public static extern void CSharp_ITurnToParameterVerticalAngleProxy_setVerticalAngle(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToParameterVerticalAngleProxy_SWIGUpcast")]
        public static extern IntPtr CSharp_ITurnToParameterVerticalAngleProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToStateChangedListenerProxy_director_connect")]
        public static extern void CSharp_ITurnToStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITurnToStateChangedListenerProxy.StateChangedDelegate jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ITurnToStateChangedListenerProxy_turnToStateChanged")]
        public static extern void CSharp_ITurnToStateChangedListenerProxy_turnToStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_JoystickTurnTypeVector_getitem")]
        public static extern int CSharp_JoystickTurnTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_JoystickTurnTypeVector_size")]
        public static extern uint CSharp_JoystickTurnTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_KnobSpeedModeVector_getitem")]
        public static extern int CSharp_KnobSpeedModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_KnobSpeedModeVector_size")]
        public static extern uint CSharp_KnobSpeedModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_LaserPointerOperationModeVector_getitem")]
        public static extern int CSharp_LaserPointerOperationModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_LaserPointerOperationModeVector_size")]
        public static extern uint CSharp_LaserPointerOperationModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_LevelTiltProxy_getSighting")]
        public static extern double CSharp_LevelTiltProxy_getSighting(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_LevelTiltProxy_getTiltState")]
        public static extern int CSharp_LevelTiltProxy_getTiltState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_LevelTiltProxy_getTrunnion")]
        public static extern double CSharp_LevelTiltProxy_getTrunnion(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_LevelTiltProxy_setSighting")]
        public static extern void CSharp_LevelTiltProxy_setSighting(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_LevelTiltProxy_setTiltState")]
        public static extern void CSharp_LevelTiltProxy_setTiltState(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_LevelTiltProxy_setTrunnion")]
        public static extern void CSharp_LevelTiltProxy_setTrunnion(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementModeVector_getitem")]
        public static extern int CSharp_MeasurementModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementModeVector_size")]
        public static extern uint CSharp_MeasurementModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterTypeVector_getitem")]
        public static extern int CSharp_MeasurementParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterTypeVector_size")]
        public static extern uint CSharp_MeasurementParameterTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_Add")]
        public static extern void CSharp_MeasurementParameterVector_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_AddRange")]
        public static extern void CSharp_MeasurementParameterVector_AddRange(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_capacity")]
        public static extern uint CSharp_MeasurementParameterVector_capacity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_Clear")]
        public static extern void CSharp_MeasurementParameterVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_Contains")]
        public static extern bool CSharp_MeasurementParameterVector_Contains(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_getitem")]
        public static extern IntPtr CSharp_MeasurementParameterVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_getitemcopy")]
        public static extern IntPtr CSharp_MeasurementParameterVector_getitemcopy(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_GetRange")]
        public static extern IntPtr CSharp_MeasurementParameterVector_GetRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_IndexOf")]
        public static extern int CSharp_MeasurementParameterVector_IndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_Insert")]
        public static extern void CSharp_MeasurementParameterVector_Insert(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_InsertRange")]
        public static extern void CSharp_MeasurementParameterVector_InsertRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_LastIndexOf")]
        public static extern int CSharp_MeasurementParameterVector_LastIndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_Remove")]
        public static extern bool CSharp_MeasurementParameterVector_Remove(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_RemoveAt")]
        public static extern void CSharp_MeasurementParameterVector_RemoveAt(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_RemoveRange")]
        public static extern void CSharp_MeasurementParameterVector_RemoveRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_Repeat")]
        public static extern IntPtr CSharp_MeasurementParameterVector_Repeat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_reserve")]
        public static extern void CSharp_MeasurementParameterVector_reserve(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_Reverse__SWIG_0")]
        public static extern void CSharp_MeasurementParameterVector_Reverse__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_Reverse__SWIG_1")]
        public static extern void CSharp_MeasurementParameterVector_Reverse__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_setitem")]
        public static extern void CSharp_MeasurementParameterVector_setitem(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_SetRange")]
        public static extern void CSharp_MeasurementParameterVector_SetRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementParameterVector_size")]
        public static extern uint CSharp_MeasurementParameterVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementSettingsProxy_getMeasurementParameter")]
        public static extern IntPtr CSharp_MeasurementSettingsProxy_getMeasurementParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementSettingsProxy_getMeasurementType")]
        public static extern int CSharp_MeasurementSettingsProxy_getMeasurementType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementStateChangedEventProxy_getMeasurementState")]
        public static extern int CSharp_MeasurementStateChangedEventProxy_getMeasurementState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementTypeVector_Add")]
        public static extern void CSharp_MeasurementTypeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementTypeVector_Clear")]
        public static extern void CSharp_MeasurementTypeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementTypeVector_getitem")]
        public static extern int CSharp_MeasurementTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_MeasurementTypeVector_size")]
        public static extern uint CSharp_MeasurementTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_Brimeto360CheckIdModeVector")]
        public static extern IntPtr CSharp_new_Brimeto360CheckIdModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_BrimetoMultiTrackCheckIdModeVector")]
        public static extern IntPtr CSharp_new_BrimetoMultiTrackCheckIdModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ButtonTypeVector")]
        public static extern IntPtr CSharp_new_ButtonTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_DataUpdateProxy")]
        public static extern IntPtr CSharp_new_DataUpdateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_DisplayElementTypeVector")]
        public static extern IntPtr CSharp_new_DisplayElementTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_DisplayElementVector__SWIG_0")]
        public static extern IntPtr CSharp_new_DisplayElementVector__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_DisplayElementVector__SWIG_1")]
        public static extern IntPtr CSharp_new_DisplayElementVector__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_DisplayElementVector__SWIG_2")]
        public static extern IntPtr CSharp_new_DisplayElementVector__SWIG_2(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_FocusModeVector")]
        public static extern IntPtr CSharp_new_FocusModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_I3DPointVectorTS__SWIG_0")]
        public static extern IntPtr CSharp_new_I3DPointVectorTS__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_I3DPointVectorTS__SWIG_1")]
        public static extern IntPtr CSharp_new_I3DPointVectorTS__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_I3DPointVectorTS__SWIG_2")]
        public static extern IntPtr CSharp_new_I3DPointVectorTS__SWIG_2(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IButtonListenerProxy")]
        public static extern IntPtr CSharp_new_IButtonListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IDataListenerProxy")]
        public static extern IntPtr CSharp_new_IDataListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IdleAnglesChangedEventProxy")]
        public static extern IntPtr CSharp_new_IdleAnglesChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IdleDataChangedEventProxy")]
        public static extern IntPtr CSharp_new_IdleDataChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IIdleAnglesChangedListenerProxy")]
        public static extern IntPtr CSharp_new_IIdleAnglesChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IIdleDataChangedListenerProxy")]
        public static extern IntPtr CSharp_new_IIdleDataChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IMeasurementStateChangedListenerProxy")]
        public static extern IntPtr CSharp_new_IMeasurementStateChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_InstrumentFaceVector")]
        public static extern IntPtr CSharp_new_InstrumentFaceVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IntVectorTS")]
        public static extern IntPtr CSharp_new_IntVectorTS();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_InvalidTrackingObservationsExceptionProxy__SWIG_0")]
        public static extern IntPtr CSharp_new_InvalidTrackingObservationsExceptionProxy__SWIG_0(bool jarg1, bool jarg2, bool jarg3, bool jarg4, string jarg5, int jarg6);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_InvalidTrackingObservationsExceptionProxy__SWIG_1")]
        public static extern IntPtr CSharp_new_InvalidTrackingObservationsExceptionProxy__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IObservationVector")]
        public static extern IntPtr CSharp_new_IObservationVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ISearchObservationsListenerProxy")]
        public static extern IntPtr CSharp_new_ISearchObservationsListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ISearchProgressListenerProxy")]
        public static extern IntPtr CSharp_new_ISearchProgressListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ISearchStateChangedListenerProxy")]
        public static extern IntPtr CSharp_new_ISearchStateChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IServiceInfoProxy")]
        public static extern IntPtr CSharp_new_IServiceInfoProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IServoFocusChangedListenerProxy")]
        public static extern IntPtr CSharp_new_IServoFocusChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_IServoFocusStateChangedListenerProxy")]
        public static extern IntPtr CSharp_new_IServoFocusStateChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ITargetChangedListenerProxy")]
        public static extern IntPtr CSharp_new_ITargetChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ITiltStateChangedListenerProxy")]
        public static extern IntPtr CSharp_new_ITiltStateChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ITrackingObservationsListenerProxy")]
        public static extern IntPtr CSharp_new_ITrackingObservationsListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ITrackingStateChangedListenerProxy")]
        public static extern IntPtr CSharp_new_ITrackingStateChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ITurningStateChangedListenerProxy")]
        public static extern IntPtr CSharp_new_ITurningStateChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ITurnToStateChangedListenerProxy")]
        public static extern IntPtr CSharp_new_ITurnToStateChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_JoystickTurnTypeVector")]
        public static extern IntPtr CSharp_new_JoystickTurnTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_KnobSpeedModeVector")]
        public static extern IntPtr CSharp_new_KnobSpeedModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_LaserPointerOperationModeVector")]
        public static extern IntPtr CSharp_new_LaserPointerOperationModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_LevelTiltProxy__SWIG_0")]
        public static extern IntPtr CSharp_new_LevelTiltProxy__SWIG_0(int jarg1, double jarg2, double jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_LevelTiltProxy__SWIG_1")]
        public static extern IntPtr CSharp_new_LevelTiltProxy__SWIG_1();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_LevelTiltProxy__SWIG_2")]
        public static extern IntPtr CSharp_new_LevelTiltProxy__SWIG_2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_MeasurementModeVector")]
        public static extern IntPtr CSharp_new_MeasurementModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_MeasurementParameterTypeVector")]
        public static extern IntPtr CSharp_new_MeasurementParameterTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_MeasurementParameterVector__SWIG_0")]
        public static extern IntPtr CSharp_new_MeasurementParameterVector__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_MeasurementParameterVector__SWIG_1")]
        public static extern IntPtr CSharp_new_MeasurementParameterVector__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_MeasurementParameterVector__SWIG_2")]
        public static extern IntPtr CSharp_new_MeasurementParameterVector__SWIG_2(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_MeasurementSettingsProxy__SWIG_0")]
        public static extern IntPtr CSharp_new_MeasurementSettingsProxy__SWIG_0(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_MeasurementSettingsProxy__SWIG_1")]
        public static extern IntPtr CSharp_new_MeasurementSettingsProxy__SWIG_1(int jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_MeasurementStateChangedEventProxy")]
        public static extern IntPtr CSharp_new_MeasurementStateChangedEventProxy(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_MeasurementTypeVector")]
        public static extern IntPtr CSharp_new_MeasurementTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_Prism360DegreeTargetLockModeVector")]
        public static extern IntPtr CSharp_new_Prism360DegreeTargetLockModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_RadioModeVector")]
        public static extern IntPtr CSharp_new_RadioModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_SearchModeVector")]
        public static extern IntPtr CSharp_new_SearchModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_SearchObservationsEventProxy")]
        public static extern IntPtr CSharp_new_SearchObservationsEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_SearchParameterTypeVector")]
        public static extern IntPtr CSharp_new_SearchParameterTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_SearchParameterVector")]
        public static extern IntPtr CSharp_new_SearchParameterVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_ServoFocusParameterTypeVector")]
        public static extern IntPtr CSharp_new_ServoFocusParameterTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_Spherical3DPointVector")]
        public static extern IntPtr CSharp_new_Spherical3DPointVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_StatusLightConfigurationVector__SWIG_0")]
        public static extern IntPtr CSharp_new_StatusLightConfigurationVector__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_StatusLightConfigurationVector__SWIG_1")]
        public static extern IntPtr CSharp_new_StatusLightConfigurationVector__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_StatusLightConfigurationVector__SWIG_2")]
        public static extern IntPtr CSharp_new_StatusLightConfigurationVector__SWIG_2(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_StatusLightStateVector")]
        public static extern IntPtr CSharp_new_StatusLightStateVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_StatusLightTypeVector")]
        public static extern IntPtr CSharp_new_StatusLightTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TargetAimingParameterTypeVector")]
        public static extern IntPtr CSharp_new_TargetAimingParameterTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TargetChangedEventProxy")]
        public static extern IntPtr CSharp_new_TargetChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TargetStateVector")]
        public static extern IntPtr CSharp_new_TargetStateVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TargetTypeVector")]
        public static extern IntPtr CSharp_new_TargetTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TiltStateVector")]
        public static extern IntPtr CSharp_new_TiltStateVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TrackingModeVector")]
        public static extern IntPtr CSharp_new_TrackingModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TrackLightStateVector")]
        public static extern IntPtr CSharp_new_TrackLightStateVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TurnToFeatureTypeVector__SWIG_0")]
        public static extern IntPtr CSharp_new_TurnToFeatureTypeVector__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TurnToFeatureVector__SWIG_0")]
        public static extern IntPtr CSharp_new_TurnToFeatureVector__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TurnToFeatureVector__SWIG_1")]
        public static extern IntPtr CSharp_new_TurnToFeatureVector__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TurnToFeatureVector__SWIG_2")]
        public static extern IntPtr CSharp_new_TurnToFeatureVector__SWIG_2(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_TurnToParameterTypeVector")]
        public static extern IntPtr CSharp_new_TurnToParameterTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_new_WorkingModeVector")]
        public static extern IntPtr CSharp_new_WorkingModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Prism360DegreeTargetLockModeVector_Add")]
        public static extern void CSharp_Prism360DegreeTargetLockModeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Prism360DegreeTargetLockModeVector_Clear")]
        public static extern void CSharp_Prism360DegreeTargetLockModeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Prism360DegreeTargetLockModeVector_getitem")]
        public static extern int CSharp_Prism360DegreeTargetLockModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Prism360DegreeTargetLockModeVector_size")]
        public static extern uint CSharp_Prism360DegreeTargetLockModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_RadioModeVector_Add")]
        public static extern void CSharp_RadioModeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_RadioModeVector_Clear")]
        public static extern void CSharp_RadioModeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_RadioModeVector_getitem")]
        public static extern int CSharp_RadioModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_RadioModeVector_size")]
        public static extern uint CSharp_RadioModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchModeVector_getitem")]
        public static extern int CSharp_SearchModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchModeVector_size")]
        public static extern uint CSharp_SearchModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchObservationsEventProxy_getObservation")]
        public static extern IntPtr CSharp_SearchObservationsEventProxy_getObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchParameterTypeVector_getitem")]
        public static extern int CSharp_SearchParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchParameterTypeVector_size")]
        public static extern uint CSharp_SearchParameterTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchParameterVector_Add")]
        public static extern void CSharp_SearchParameterVector_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchParameterVector_Clear")]
        public static extern void CSharp_SearchParameterVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchParameterVector_getitem")]
        public static extern IntPtr CSharp_SearchParameterVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchParameterVector_size")]
        public static extern uint CSharp_SearchParameterVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchProgressEventProxy_getSearchProgress")]
        public static extern int CSharp_SearchProgressEventProxy_getSearchProgress(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_SearchStateChangedEventProxy_getSearchState")]
        public static extern int CSharp_SearchStateChangedEventProxy_getSearchState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ServoFocusChangedEventProxy_getFocusDistance")]
        public static extern double CSharp_ServoFocusChangedEventProxy_getFocusDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ServoFocusParameterTypeVector_Add")]
        public static extern void CSharp_ServoFocusParameterTypeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ServoFocusParameterTypeVector_Clear")]
        public static extern void CSharp_ServoFocusParameterTypeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ServoFocusParameterTypeVector_getitem")]
        public static extern int CSharp_ServoFocusParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_ServoFocusParameterTypeVector_size")]
        public static extern uint CSharp_ServoFocusParameterTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Spherical3DPointVector_Add")]
        public static extern void CSharp_Spherical3DPointVector_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Spherical3DPointVector_Clear")]
        public static extern void CSharp_Spherical3DPointVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Spherical3DPointVector_getitem")]
        public static extern IntPtr CSharp_Spherical3DPointVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_Spherical3DPointVector_size")]
        public static extern uint CSharp_Spherical3DPointVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_Add")]
        public static extern void CSharp_StatusLightConfigurationVector_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_AddRange")]
        public static extern void CSharp_StatusLightConfigurationVector_AddRange(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_capacity")]
        public static extern uint CSharp_StatusLightConfigurationVector_capacity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_Clear")]
        public static extern void CSharp_StatusLightConfigurationVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_Contains")]
        public static extern bool CSharp_StatusLightConfigurationVector_Contains(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_getitem")]
        public static extern IntPtr CSharp_StatusLightConfigurationVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_getitemcopy")]
        public static extern IntPtr CSharp_StatusLightConfigurationVector_getitemcopy(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_GetRange")]
        public static extern IntPtr CSharp_StatusLightConfigurationVector_GetRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_IndexOf")]
        public static extern int CSharp_StatusLightConfigurationVector_IndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_Insert")]
        public static extern void CSharp_StatusLightConfigurationVector_Insert(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_InsertRange")]
        public static extern void CSharp_StatusLightConfigurationVector_InsertRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_LastIndexOf")]
        public static extern int CSharp_StatusLightConfigurationVector_LastIndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_Remove")]
        public static extern bool CSharp_StatusLightConfigurationVector_Remove(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_RemoveAt")]
        public static extern void CSharp_StatusLightConfigurationVector_RemoveAt(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_RemoveRange")]
        public static extern void CSharp_StatusLightConfigurationVector_RemoveRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_Repeat")]
        public static extern IntPtr CSharp_StatusLightConfigurationVector_Repeat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_reserve")]
        public static extern void CSharp_StatusLightConfigurationVector_reserve(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_Reverse__SWIG_0")]
        public static extern void CSharp_StatusLightConfigurationVector_Reverse__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_Reverse__SWIG_1")]
        public static extern void CSharp_StatusLightConfigurationVector_Reverse__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_setitem")]
        public static extern void CSharp_StatusLightConfigurationVector_setitem(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_SetRange")]
        public static extern void CSharp_StatusLightConfigurationVector_SetRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightConfigurationVector_size")]
        public static extern uint CSharp_StatusLightConfigurationVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightStateVector_getitem")]
        public static extern int CSharp_StatusLightStateVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightStateVector_size")]
        public static extern uint CSharp_StatusLightStateVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightTypeVector_getitem")]
        public static extern int CSharp_StatusLightTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_StatusLightTypeVector_size")]
        public static extern uint CSharp_StatusLightTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TargetAimingParameterTypeVector_getitem")]
        public static extern int CSharp_TargetAimingParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TargetAimingParameterTypeVector_size")]
        public static extern uint CSharp_TargetAimingParameterTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TargetChangedEventProxy_getTarget")]
        public static extern IntPtr CSharp_TargetChangedEventProxy_getTarget(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TargetStateVector_getitem")]
        public static extern int CSharp_TargetStateVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TargetStateVector_size")]
        public static extern uint CSharp_TargetStateVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TargetTypeVector_getitem")]
        public static extern int CSharp_TargetTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TargetTypeVector_size")]
        public static extern uint CSharp_TargetTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TiltChangedEventProxy_getTilt")]
        public static extern global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.LevelTiltProxy CSharp_TiltChangedEventProxy_getTilt(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TiltStateChangedEventProxy_getTiltState")]
        public static extern int CSharp_TiltStateChangedEventProxy_getTiltState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TiltStateVector_Add")]
        public static extern void CSharp_TiltStateVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TiltStateVector_Clear")]
        public static extern void CSharp_TiltStateVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TiltStateVector_getitem")]
        public static extern int CSharp_TiltStateVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TiltStateVector_size")]
        public static extern uint CSharp_TiltStateVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TrackingModeVector_Add")]
        public static extern void CSharp_TrackingModeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TrackingModeVector_Clear")]
        public static extern void CSharp_TrackingModeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TrackingModeVector_getitem")]
        public static extern int CSharp_TrackingModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TrackingModeVector_size")]
        public static extern uint CSharp_TrackingModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TrackingObservationsEventProxy_getObservation")]
        public static extern IntPtr CSharp_TrackingObservationsEventProxy_getObservation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TrackingStateChangedEventProxy_getTrackingState")]
        public static extern int CSharp_TrackingStateChangedEventProxy_getTrackingState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TrackLightStateVector_Add")]
        public static extern void CSharp_TrackLightStateVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TrackLightStateVector_Clear")]
        public static extern void CSharp_TrackLightStateVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TrackLightStateVector_getitem")]
        public static extern int CSharp_TrackLightStateVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TrackLightStateVector_size")]
        public static extern uint CSharp_TrackLightStateVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TSObservationContainerProxy_getObservations")]
        public static extern IntPtr CSharp_TSObservationContainerProxy_getObservations(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurningStateChangedEventProxy_getTurningState")]
        public static extern int CSharp_TurningStateChangedEventProxy_getTurningState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureTypeVector_getitem")]
        public static extern int CSharp_TurnToFeatureTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureTypeVector_size")]
        public static extern uint CSharp_TurnToFeatureTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_Add")]
        public static extern void CSharp_TurnToFeatureVector_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_AddRange")]
        public static extern void CSharp_TurnToFeatureVector_AddRange(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_capacity")]
        public static extern uint CSharp_TurnToFeatureVector_capacity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_Clear")]
        public static extern void CSharp_TurnToFeatureVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_Contains")]
        public static extern bool CSharp_TurnToFeatureVector_Contains(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_getitem")]
        public static extern IntPtr CSharp_TurnToFeatureVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_getitemcopy")]
        public static extern IntPtr CSharp_TurnToFeatureVector_getitemcopy(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_GetRange")]
        public static extern IntPtr CSharp_TurnToFeatureVector_GetRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_IndexOf")]
        public static extern int CSharp_TurnToFeatureVector_IndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_Insert")]
        public static extern void CSharp_TurnToFeatureVector_Insert(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_InsertRange")]
        public static extern void CSharp_TurnToFeatureVector_InsertRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_LastIndexOf")]
        public static extern int CSharp_TurnToFeatureVector_LastIndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_Remove")]
        public static extern bool CSharp_TurnToFeatureVector_Remove(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_RemoveAt")]
        public static extern void CSharp_TurnToFeatureVector_RemoveAt(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_RemoveRange")]
        public static extern void CSharp_TurnToFeatureVector_RemoveRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_Repeat")]
        public static extern IntPtr CSharp_TurnToFeatureVector_Repeat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_reserve")]
        public static extern void CSharp_TurnToFeatureVector_reserve(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_Reverse__SWIG_0")]
        public static extern void CSharp_TurnToFeatureVector_Reverse__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_Reverse__SWIG_1")]
        public static extern void CSharp_TurnToFeatureVector_Reverse__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_setitem")]
        public static extern void CSharp_TurnToFeatureVector_setitem(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_SetRange")]
        public static extern void CSharp_TurnToFeatureVector_SetRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToFeatureVector_size")]
        public static extern uint CSharp_TurnToFeatureVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToParameterTypeVector_Add")]
        public static extern void CSharp_TurnToParameterTypeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToParameterTypeVector_Clear")]
        public static extern void CSharp_TurnToParameterTypeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToParameterTypeVector_getitem")]
        public static extern int CSharp_TurnToParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToParameterTypeVector_size")]
        public static extern uint CSharp_TurnToParameterTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_TurnToStateChangedEventProxy_getTurnToState")]
        public static extern int CSharp_TurnToStateChangedEventProxy_getTurnToState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_WorkingModeVector_Add")]
        public static extern void CSharp_WorkingModeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_WorkingModeVector_Clear")]
        public static extern void CSharp_WorkingModeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_WorkingModeVector_getitem")]
        public static extern int CSharp_WorkingModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="CSharp_WorkingModeVector_size")]
        public static extern uint CSharp_WorkingModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="delete_InstrumentErrorVector")]
        public static extern void delete_InstrumentErrorVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="delete_ITiltChangedListenerProxy")]
        public static extern void delete_ITiltChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="delete_ITiltCompensatorCalibrationProxy")]
        public static extern void delete_ITiltCompensatorCalibrationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="delete_ITiltObservationProxy")]
        public static extern void delete_ITiltObservationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="delete_ITiltOffsetProxy")]
        public static extern void delete_ITiltOffsetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_Add")]
        public static extern void InstrumentErrorVector_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_AddRange")]
        public static extern void InstrumentErrorVector_AddRange(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_capacity")]
        public static extern uint InstrumentErrorVector_capacity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_Clear")]
        public static extern void InstrumentErrorVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_Contains")]
        public static extern bool InstrumentErrorVector_Contains(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_getitem")]
        public static extern IntPtr InstrumentErrorVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_getitemcopy")]
        public static extern IntPtr InstrumentErrorVector_getitemcopy(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_GetRange")]
        public static extern IntPtr InstrumentErrorVector_GetRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_IndexOf")]
        public static extern int InstrumentErrorVector_IndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_Insert")]
        public static extern void InstrumentErrorVector_Insert(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_InsertRange")]
        public static extern void InstrumentErrorVector_InsertRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_LastIndexOf")]
        public static extern int InstrumentErrorVector_LastIndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_Remove")]
        public static extern bool InstrumentErrorVector_Remove(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_RemoveAt")]
        public static extern void InstrumentErrorVector_RemoveAt(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_RemoveRange")]
        public static extern void InstrumentErrorVector_RemoveRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_Repeat")]
        public static extern IntPtr InstrumentErrorVector_Repeat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_reserve")]
        public static extern void InstrumentErrorVector_reserve(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_Reverse__SWIG_0")]
        public static extern void InstrumentErrorVector_Reverse__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_Reverse__SWIG_1")]
        public static extern void InstrumentErrorVector_Reverse__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_setitem")]
        public static extern void InstrumentErrorVector_setitem(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_SetRange")]
        public static extern void InstrumentErrorVector_SetRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="InstrumentErrorVector_size")]
        public static extern uint InstrumentErrorVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltChangedListenerProxy_director_connect")]
        public static extern void ITiltChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITiltChangedListenerProxy.SwigDelegateITiltChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltChangedListenerProxy_tiltChanged")]
        public static extern void ITiltChangedListenerProxy_tiltChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltCompensatorCalibrationProxy_getTiltCompensatorCalibration")]
        public static extern nint ITiltCompensatorCalibrationProxy_getTiltCompensatorCalibration(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltCompensatorCalibrationProxy_SWIGUpcast")]
        public static extern IntPtr ITiltCompensatorCalibrationProxy_SWIGUpcast(nint jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltObservationProxy_getSighting")]
        public static extern double ITiltObservationProxy_getSighting(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltObservationProxy_getState")]
        public static extern int ITiltObservationProxy_getState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltObservationProxy_getTrunnion")]
        public static extern double ITiltObservationProxy_getTrunnion(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltObservationProxy_SWIGUpcast")]
        public static extern IntPtr ITiltObservationProxy_SWIGUpcast(nint jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltOffsetProxy_getSighting")]
        public static extern double ITiltOffsetProxy_getSighting(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltOffsetProxy_getTiltOffset")]
        public static extern nint ITiltOffsetProxy_getTiltOffset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltOffsetProxy_getTrunnion")]
        public static extern double ITiltOffsetProxy_getTrunnion(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="ITiltOffsetProxy_SWIGUpcast")]
        public static extern IntPtr ITiltOffsetProxy_SWIGUpcast(nint jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="new_InstrumentErrorVector__SWIG_0")]
        public static extern IntPtr new_InstrumentErrorVector__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="new_InstrumentErrorVector__SWIG_1")]
        public static extern IntPtr new_InstrumentErrorVector__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="new_InstrumentErrorVector__SWIG_2")]
        public static extern IntPtr new_InstrumentErrorVector__SWIG_2(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.TotalStation.dll", EntryPoint="new_ITiltChangedListenerProxy")]
        public static extern IntPtr new_ITiltChangedListenerProxy();

}

}
