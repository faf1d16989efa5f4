namespace CameraFeatures
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The P/Invoke module of the vision wrapper (native library Brimeto.Brasatec.CSWrapped.Scanner):
    /// one entry per native function, plus the per-thread slot that carries a native error back to
    /// the wrapper, which throws it once the call has returned.
    /// </summary>
    internal class NativeMethods
    {
        /// <summary>
        /// Registers the exception callbacks of the common wrapper's WrapperModuleExceptions with this
        /// module's native library.
        /// </summary>
        protected class ExceptionCallbacks : Brimeto.Brasatec.DriverProxy.Common.Wrapper.WrapperModuleExceptions<NativeMethods>
        {
            [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint = "SWIGRegisterExceptionCallbacks_BrimetoBrasatecVision")]
            public static extern void SWIGRegisterExceptionCallbacks_BrimetoBrasatecVision(ExceptionHandler applicationDelegate, ExceptionHandler invalidOperationDelegate, ExceptionHandler ioDelegate, ExceptionHandler systemExceptionDelegate);

            [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint = "SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecVision")]
            public static extern void SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecVision(ArgumentExceptionHandler argumentDelegate, ArgumentExceptionHandler argumentNullDelegate, ArgumentExceptionHandler argumentOutOfRangeDelegate);

            static ExceptionCallbacks()
            {
                SWIGRegisterExceptionCallbacks_BrimetoBrasatecVision(applicationDelegate, invalidOperationDelegate, ioDelegate, systemDelegate);
                SWIGRegisterExceptionArgumentCallbacks_BrimetoBrasatecVision(argumentDelegate, argumentNullDelegate, argumentOutOfRangeDelegate);
            }
        }

        protected static ExceptionCallbacks exceptionCallbacks = new ExceptionCallbacks();

        /// <summary>
        /// Holds one exception per thread, raised by a native callback and thrown by the wrapper
        /// once the native call returns (this module's slot in the common wrapper's WrapperModuleExceptions).
        /// </summary>
        public class ErrorState : Brimeto.Brasatec.DriverProxy.Common.Wrapper.WrapperModuleExceptions<NativeMethods>
        {
            public static bool Pending
            {
                get
                {
                    return HasPendingException;
                }
            }

            public static Exception Retrieve()
            {
                return TakePendingException();
            }
        }

        /// <summary>
        /// Ties this module to the common wrapper's exception helper, so errors of the native
        /// driver layer raised during a vision call land in this module's pending slot.
        /// </summary>
        private class ModuleCallbacks
        {
            private static object moduleIdentifier = new object();

            [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint = "SetModuleTypeIdentifier_BrimetoBrasatecVision")]
            public static extern void SetModuleTypeIdentifier_BrimetoBrasatecVision(int identifier);

            static ModuleCallbacks()
            {
                Brimeto.Brasatec.DriverProxy.Common.Wrapper.BrimetoBrasatecCommonPINVOKE.BrasatecExceptionHelper.AddExceptionSetter(moduleIdentifier.GetHashCode(), new Brimeto.Brasatec.DriverProxy.Common.Wrapper.BrimetoBrasatecCommonPINVOKE.BrasatecExceptionHelper.BrasatecExceptionSetDelegate(ErrorState.SetPendingException));
                SetModuleTypeIdentifier_BrimetoBrasatecVision(moduleIdentifier.GetHashCode());
            }
        }

        private static ModuleCallbacks moduleCallbacks = new ModuleCallbacks();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint = "CSharp_BrimetoBrasatecVision_ICameraFeatureImageProxy_captureImage__SWIG_1")]
        public static extern IntPtr ICameraFeatureImageProxy_captureImage(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ah")]
        public static extern uint PanoramaExposureModeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ai")]
        public static extern int PanoramaExposureModeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_aj")]
        public static extern IntPtr new_PanoramaExposureModeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ak")]
        public static extern void delete_PanoramaExposureModeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_al")]
        public static extern uint PanoramaResolutionVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_am")]
        public static extern int PanoramaResolutionVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_an")]
        public static extern IntPtr new_PanoramaResolutionVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ao")]
        public static extern void delete_PanoramaResolutionVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_CameraInformationVector_getitem")]
        public static extern int CameraInformationVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_CameraInformationVector_size")]
        public static extern uint CameraInformationVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_CameraProperty_getPixelSize")]
        public static extern double CameraProperty_getPixelSize(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_CaptureParameterTypeVector_getitem")]
        public static extern int CaptureParameterTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_CaptureParameterTypeVector_size")]
        public static extern uint CaptureParameterTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_CameraInformationVector")]
        public static extern void delete_CameraInformationVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_CaptureParameterTypeVector")]
        public static extern void delete_CaptureParameterTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_FocusChangedEventProxy")]
        public static extern void delete_FocusChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_FocusModeChangedEventProxy")]
        public static extern void delete_FocusModeChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_FocusModeVectorVision")]
        public static extern void delete_FocusModeVectorVision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_FocusStateChangedEventProxy")]
        public static extern void delete_FocusStateChangedEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_FrameRateVector")]
        public static extern void delete_FrameRateVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_FrameTypeVector")]
        public static extern void delete_FrameTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IBrasatecVisionProxy")]
        public static extern void delete_IBrasatecVisionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICameraCalibrationAutomaticProxy")]
        public static extern void delete_ICameraCalibrationAutomaticProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICameraCalibrationResetProxy")]
        public static extern void delete_ICameraCalibrationResetProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICameraFeatureFocusProxy")]
        public static extern void delete_ICameraFeatureFocusProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICameraFeatureImageProxy")]
        public static extern void delete_ICameraFeatureImageProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICameraFeaturePanoramaProxy")]
        public static extern void delete_ICameraFeaturePanoramaProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICameraFeatureProxy")]
        public static extern void delete_ICameraFeatureProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICameraFeatureVideoProxy")]
        public static extern void delete_ICameraFeatureVideoProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICameraImagePropertyCameraIdProxy")]
        public static extern void delete_ICameraImagePropertyCameraIdProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICameraImagePropertyOrientationProxy")]
        public static extern void delete_ICameraImagePropertyOrientationProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICameraProxy")]
        public static extern void delete_ICameraProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICapture")]
        public static extern void delete_ICapture(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterBrightnessProxy")]
        public static extern void delete_ICaptureParameterBrightnessProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterBrightnessReferenceWindowProxy")]
        public static extern void delete_ICaptureParameterBrightnessReferenceWindowProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterDynamicRangeProxy")]
        public static extern void delete_ICaptureParameterDynamicRangeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterFrameProxy")]
        public static extern void delete_ICaptureParameterFrameProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterFrameRateMaximumProxy")]
        public static extern void delete_ICaptureParameterFrameRateMaximumProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterImageFormatProxy")]
        public static extern void delete_ICaptureParameterImageFormatProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterImageResolutionProxy")]
        public static extern void delete_ICaptureParameterImageResolutionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterOpticalZoomProxy")]
        public static extern void delete_ICaptureParameterOpticalZoomProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterPanoramaExposureModeProxy")]
        public static extern void delete_ICaptureParameterPanoramaExposureModeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterPanoramaOverlapProxy")]
        public static extern void delete_ICaptureParameterPanoramaOverlapProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterPanoramaResolutionProxy")]
        public static extern void delete_ICaptureParameterPanoramaResolutionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterProxy")]
        public static extern void delete_ICaptureParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterSharpnessProxy")]
        public static extern void delete_ICaptureParameterSharpnessProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterVector")]
        public static extern void delete_ICaptureParameterVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterVideoDigitalZoomProxy")]
        public static extern void delete_ICaptureParameterVideoDigitalZoomProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterVideoQuality")]
        public static extern void delete_ICaptureParameterVideoQuality(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterVideoResolution")]
        public static extern void delete_ICaptureParameterVideoResolution(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ICaptureParameterWhiteBalance")]
        public static extern void delete_ICaptureParameterWhiteBalance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IExposure")]
        public static extern void delete_IExposure(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IExposureAutomatic")]
        public static extern void delete_IExposureAutomatic(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IExposureManual")]
        public static extern void delete_IExposureManual(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IFrameDecoderProxy")]
        public static extern void delete_IFrameDecoderProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImageCaptureParameterProxy")]
        public static extern void delete_IImageCaptureParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImageCaptureProxy")]
        public static extern void delete_IImageCaptureProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImageFormatJpegProxy")]
        public static extern void delete_IImageFormatJpegProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImageFormatProxy")]
        public static extern void delete_IImageFormatProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyCameraSpecsProxy")]
        public static extern void delete_IImagePropertyCameraSpecsProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyDigitalZoomStepProxy")]
        public static extern void delete_IImagePropertyDigitalZoomStepProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyExtrinsicCameraRelativeToTelescopeProxy")]
        public static extern void delete_IImagePropertyExtrinsicCameraRelativeToTelescopeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyExtrinsicEdmRelativeToTelescopeProxy")]
        public static extern void delete_IImagePropertyExtrinsicEdmRelativeToTelescopeProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyExtrinsicTelescopeRelativeToInstrumentProxy")]
        public static extern void delete_IImagePropertyExtrinsicTelescopeRelativeToInstrumentProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyFlipProxy")]
        public static extern void delete_IImagePropertyFlipProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyIntrinsicDistortionProxy")]
        public static extern void delete_IImagePropertyIntrinsicDistortionProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyIntrinsicImageProxy")]
        public static extern void delete_IImagePropertyIntrinsicImageProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyIntrinsicProxy")]
        public static extern void delete_IImagePropertyIntrinsicProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyOpticalZoomStepProxy")]
        public static extern void delete_IImagePropertyOpticalZoomStepProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertySlopeDistanceProxy")]
        public static extern void delete_IImagePropertySlopeDistanceProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagePropertyWhiteBalanceProxy")]
        public static extern void delete_IImagePropertyWhiteBalanceProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IImagingPropertyProxy")]
        public static extern void delete_IImagingPropertyProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ImageFormatTypeVector")]
        public static extern void delete_ImageFormatTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ImageUpdateEventProxy")]
        public static extern void delete_ImageUpdateEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ImagingPropertyTypeVector")]
        public static extern void delete_ImagingPropertyTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IPanoramaEstimateProxy")]
        public static extern void delete_IPanoramaEstimateProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IPanoramaStateListenerProxy")]
        public static extern void delete_IPanoramaStateListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IPanoramaStatusListenerProxy")]
        public static extern void delete_IPanoramaStatusListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IPanoramicCaptureParameterProxy")]
        public static extern void delete_IPanoramicCaptureParameterProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IPanoramicCaptureParameterVector")]
        public static extern void delete_IPanoramicCaptureParameterVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IVideoCaptureParameter")]
        public static extern void delete_IVideoCaptureParameter(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_IVideoCaptureParameterVector")]
        public static extern void delete_IVideoCaptureParameterVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_PanoramaUpdateEventProxy")]
        public static extern void delete_PanoramaUpdateEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_ResolutionVector")]
        public static extern void delete_ResolutionVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_StringVectorVision")]
        public static extern void delete_StringVectorVision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_VideoStreamingUpdateEventProxy")]
        public static extern void delete_VideoStreamingUpdateEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_delete_WhiteBalanceTypeVector")]
        public static extern void delete_WhiteBalanceTypeVector(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_DIRECTOR_DISPOSE_IPanoramaImageListenerProxy")]
        public static extern void DIRECTOR_DISPOSE_IPanoramaImageListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_dk")]
        public static extern void delete_IFocusStateChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_dl")]
        public static extern void IFocusStateChangedListenerProxy_focusStateChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_dm")]
        public static extern IntPtr new_IFocusStateChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_dn")]
        public static extern void IFocusStateChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IFocusStateChangedListenerProxy.SwigDelegateIFocusStateChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ds")]
        public static extern void delete_IFocusModeChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_dt")]
        public static extern void IFocusModeChangedListenerProxy_focusModeChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_du")]
        public static extern IntPtr new_IFocusModeChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_dv")]
        public static extern void IFocusModeChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IFocusModeChangedListenerProxy.SwigDelegateIFocusModeChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_dz")]
        public static extern void delete_IFocusChangedListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ea")]
        public static extern void IFocusChangedListenerProxy_focusChanged(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_eb")]
        public static extern IntPtr new_IFocusChangedListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ec")]
        public static extern void IFocusChangedListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IFocusChangedListenerProxy.SwigDelegateIFocusChangedListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicCameraRelativeToTelescopeProperty_getCameraPositionX")]
        public static extern double ExtrinsicCameraRelativeToTelescopeProperty_getCameraPositionX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicCameraRelativeToTelescopeProperty_getCameraPositionY")]
        public static extern double ExtrinsicCameraRelativeToTelescopeProperty_getCameraPositionY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicCameraRelativeToTelescopeProperty_getCameraPositionZ")]
        public static extern double ExtrinsicCameraRelativeToTelescopeProperty_getCameraPositionZ(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicCameraRelativeToTelescopeProperty_getCameraRotationX")]
        public static extern double ExtrinsicCameraRelativeToTelescopeProperty_getCameraRotationX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicCameraRelativeToTelescopeProperty_getCameraRotationY")]
        public static extern double ExtrinsicCameraRelativeToTelescopeProperty_getCameraRotationY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicCameraRelativeToTelescopeProperty_getCameraRotationZ")]
        public static extern double ExtrinsicCameraRelativeToTelescopeProperty_getCameraRotationZ(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicCameraRelativeToTelescopeProperty_getHorizontalTrackerOffset")]
        public static extern double ExtrinsicCameraRelativeToTelescopeProperty_getHorizontalTrackerOffset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicCameraRelativeToTelescopeProperty_getVerticalTrackerOffset")]
        public static extern double ExtrinsicCameraRelativeToTelescopeProperty_getVerticalTrackerOffset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicEdmRelativeToTelescopeProperty_getEdmPositionX")]
        public static extern double ExtrinsicEdmRelativeToTelescopeProperty_getEdmPositionX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicEdmRelativeToTelescopeProperty_getEdmPositionY")]
        public static extern double ExtrinsicEdmRelativeToTelescopeProperty_getEdmPositionY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicEdmRelativeToTelescopeProperty_getEdmPositionZ")]
        public static extern double ExtrinsicEdmRelativeToTelescopeProperty_getEdmPositionZ(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicEdmRelativeToTelescopeProperty_getEdmRotationX")]
        public static extern double ExtrinsicEdmRelativeToTelescopeProperty_getEdmRotationX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicEdmRelativeToTelescopeProperty_getEdmRotationY")]
        public static extern double ExtrinsicEdmRelativeToTelescopeProperty_getEdmRotationY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicEdmRelativeToTelescopeProperty_getEdmRotationZ")]
        public static extern double ExtrinsicEdmRelativeToTelescopeProperty_getEdmRotationZ(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicTelescopeRelativeToInstrumentProperty_getPositionX")]
        public static extern double ExtrinsicTelescopeRelativeToInstrumentProperty_getPositionX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicTelescopeRelativeToInstrumentProperty_getPositionY")]
        public static extern double ExtrinsicTelescopeRelativeToInstrumentProperty_getPositionY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicTelescopeRelativeToInstrumentProperty_getPositionZ")]
        public static extern double ExtrinsicTelescopeRelativeToInstrumentProperty_getPositionZ(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicTelescopeRelativeToInstrumentProperty_getRotationX")]
        public static extern double ExtrinsicTelescopeRelativeToInstrumentProperty_getRotationX(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicTelescopeRelativeToInstrumentProperty_getRotationY")]
        public static extern double ExtrinsicTelescopeRelativeToInstrumentProperty_getRotationY(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicTelescopeRelativeToInstrumentProperty_getRotationZ")]
        public static extern double ExtrinsicTelescopeRelativeToInstrumentProperty_getRotationZ(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ExtrinsicTelescopeRelativeToInstrumentProperty_getTrunnion")]
        public static extern double ExtrinsicTelescopeRelativeToInstrumentProperty_getTrunnion(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_FocusChangedEventProxy_getFocusDistance")]
        public static extern double FocusChangedEventProxy_getFocusDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_FocusModeChangedEventProxy_getMode")]
        public static extern int FocusModeChangedEventProxy_getMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_FocusModeVectorVision_getitem")]
        public static extern int FocusModeVectorVision_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_FocusModeVectorVision_size")]
        public static extern uint FocusModeVectorVision_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_FocusStateChangedEventProxy_getState")]
        public static extern int FocusStateChangedEventProxy_getState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_FrameRateVector_getitem")]
        public static extern int FrameRateVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_FrameRateVector_size")]
        public static extern uint FrameRateVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_FrameTypeVector_getitem")]
        public static extern int FrameTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_FrameTypeVector_size")]
        public static extern uint FrameTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_hy")]
        public static extern IntPtr new_PanoramaStatusUpdateEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_hz")]
        public static extern void delete_PanoramaStatusUpdateEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ia")]
        public static extern IntPtr PanoramaStatusUpdateEventProxy_getEstimate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ib")]
        public static extern IntPtr new_PanoramaStateUpdateEventProxy(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IBrasatecVisionProxy_CreateFrameDecoder")]
        public static extern IntPtr IBrasatecVisionProxy_CreateFrameDecoder(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IBrasatecVisionProxy_getBrasatecVision")]
        public static extern IntPtr IBrasatecVisionProxy_getBrasatecVision(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IBrasatecVisionProxy_getCamera")]
        public static extern IntPtr IBrasatecVisionProxy_getCamera(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IBrasatecVisionProxy_hasCamera")]
        public static extern bool IBrasatecVisionProxy_hasCamera(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IBrasatecVisionProxy_listAvailableCameras")]
        public static extern IntPtr IBrasatecVisionProxy_listAvailableCameras(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IBrasatecVisionProxy_SWIGUpcast")]
        public static extern IntPtr IBrasatecVisionProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ic")]
        public static extern void delete_PanoramaStateUpdateEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraCalibrationAutomaticProxy_getCameraCalibrationAutomatic")]
        public static extern IntPtr ICameraCalibrationAutomaticProxy_getCameraCalibrationAutomatic(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraCalibrationAutomaticProxy_SWIGUpcast")]
        public static extern IntPtr ICameraCalibrationAutomaticProxy_SWIGUpcast(nint jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraCalibrationResetProxy_getCameraCalibrationReset")]
        public static extern IntPtr ICameraCalibrationResetProxy_getCameraCalibrationReset(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraCalibrationResetProxy_SWIGUpcast")]
        public static extern IntPtr ICameraCalibrationResetProxy_SWIGUpcast(nint jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_addFocusChangedListener")]
        public static extern void ICameraFeatureFocusProxy_addFocusChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_addFocusModeChangedListener")]
        public static extern void ICameraFeatureFocusProxy_addFocusModeChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_addFocusStateChangedListener")]
        public static extern void ICameraFeatureFocusProxy_addFocusStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_focusToDistance")]
        public static extern void ICameraFeatureFocusProxy_focusToDistance(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_getCurrentFocusDistance")]
        public static extern double ICameraFeatureFocusProxy_getCurrentFocusDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_getCurrentFocusState")]
        public static extern int ICameraFeatureFocusProxy_getCurrentFocusState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_getFocusMode")]
        public static extern int ICameraFeatureFocusProxy_getFocusMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_getMaximumPositionStep")]
        public static extern int ICameraFeatureFocusProxy_getMaximumPositionStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_getMinimumPositionStep")]
        public static extern int ICameraFeatureFocusProxy_getMinimumPositionStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_getPositionStep")]
        public static extern int ICameraFeatureFocusProxy_getPositionStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_isSupported")]
        public static extern bool ICameraFeatureFocusProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_listSupportedFocusModes")]
        public static extern IntPtr ICameraFeatureFocusProxy_listSupportedFocusModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_removeFocusChangedListener")]
        public static extern void ICameraFeatureFocusProxy_removeFocusChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_removeFocusModeChangedListener")]
        public static extern void ICameraFeatureFocusProxy_removeFocusModeChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_removeFocusStateChangedListener")]
        public static extern void ICameraFeatureFocusProxy_removeFocusStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_setFocusMode")]
        public static extern void ICameraFeatureFocusProxy_setFocusMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_setPositionStep")]
        public static extern void ICameraFeatureFocusProxy_setPositionStep(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureFocusProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr ICameraFeatureFocusProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureImageProxy_captureImage")]
        public static extern IntPtr ICameraFeatureImageProxy_captureImage(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureImageProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr ICameraFeatureImageProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_addPanoramaImageListener")]
        public static extern void ICameraFeaturePanoramaProxy_addPanoramaImageListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_addPanoramaStateListener")]
        public static extern void ICameraFeaturePanoramaProxy_addPanoramaStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_addPanoramaStatusListener")]
        public static extern void ICameraFeaturePanoramaProxy_addPanoramaStatusListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_estimatePanorama")]
        public static extern IntPtr ICameraFeaturePanoramaProxy_estimatePanorama(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_getPanoramaState")]
        public static extern int ICameraFeaturePanoramaProxy_getPanoramaState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_removePanoramaImageListener")]
        public static extern void ICameraFeaturePanoramaProxy_removePanoramaImageListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_removePanoramaStateListener")]
        public static extern void ICameraFeaturePanoramaProxy_removePanoramaStateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_removePanoramaStatusListener")]
        public static extern void ICameraFeaturePanoramaProxy_removePanoramaStatusListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_startPanorama")]
        public static extern void ICameraFeaturePanoramaProxy_startPanorama(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_stopPanorama")]
        public static extern void ICameraFeaturePanoramaProxy_stopPanorama(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeaturePanoramaProxy_SWIGSmartPtrUpcast")]
        public static extern IntPtr ICameraFeaturePanoramaProxy_SWIGSmartPtrUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureProxy_createCaptureParameter")]
        public static extern IntPtr ICameraFeatureProxy_createCaptureParameter(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureProxy_getCameraFeatureFocus")]
        public static extern IntPtr ICameraFeatureProxy_getCameraFeatureFocus(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureProxy_getCameraFeatureImage")]
        public static extern IntPtr ICameraFeatureProxy_getCameraFeatureImage(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureProxy_getCameraFeaturePanorama")]
        public static extern IntPtr ICameraFeatureProxy_getCameraFeaturePanorama(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureProxy_getCameraFeatureVideo")]
        public static extern IntPtr ICameraFeatureProxy_getCameraFeatureVideo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureProxy_isSupported")]
        public static extern bool ICameraFeatureProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureProxy_listSupportedCaptureParameterTypes")]
        public static extern IntPtr ICameraFeatureProxy_listSupportedCaptureParameterTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureVideoProxy_addStreamingStateChangedListener")]
        public static extern void ICameraFeatureVideoProxy_addStreamingStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureVideoProxy_addVideoStreamingUpdateListener")]
        public static extern void ICameraFeatureVideoProxy_addVideoStreamingUpdateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureVideoProxy_changeVideo")]
        public static extern void ICameraFeatureVideoProxy_changeVideo(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureVideoProxy_getVideoStreamingState")]
        public static extern int ICameraFeatureVideoProxy_getVideoStreamingState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureVideoProxy_removeStreamingStateChangedListener")]
        public static extern void ICameraFeatureVideoProxy_removeStreamingStateChangedListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureVideoProxy_removeVideoStreamingUpdateListener")]
        public static extern void ICameraFeatureVideoProxy_removeVideoStreamingUpdateListener(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureVideoProxy_startVideo")]
        public static extern void ICameraFeatureVideoProxy_startVideo(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureVideoProxy_stopVideo")]
        public static extern void ICameraFeatureVideoProxy_stopVideo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraFeatureVideoProxy_SWIGUpcast")]
        public static extern IntPtr ICameraFeatureVideoProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraImagePropertyCameraIdProxy_getID")]
        public static extern int ICameraImagePropertyCameraIdProxy_getID(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraImagePropertyCameraIdProxy_SWIGUpcast")]
        public static extern IntPtr ICameraImagePropertyCameraIdProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraImagePropertyOrientationProxy_getOrientation")]
        public static extern string ICameraImagePropertyOrientationProxy_getOrientation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraImagePropertyOrientationProxy_SWIGUpcast")]
        public static extern IntPtr ICameraImagePropertyOrientationProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraProxy_getCameraInfo")]
        public static extern int ICameraProxy_getCameraInfo(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraProxy_getFeature")]
        public static extern IntPtr ICameraProxy_getFeature(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraProxy_getProperty")]
        public static extern IntPtr ICameraProxy_getProperty(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraProxy_hasFeature")]
        public static extern bool ICameraProxy_hasFeature(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICameraProxy_hasProperty")]
        public static extern bool ICameraProxy_hasProperty(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICapture_clone")]
        public static extern IntPtr ICapture_clone(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICapture_getCaptureType")]
        public static extern int ICapture_getCaptureType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterBrightnessProxy_getBrightness")]
        public static extern int ICaptureParameterBrightnessProxy_getBrightness(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterBrightnessProxy_getMaxBrightness")]
        public static extern int ICaptureParameterBrightnessProxy_getMaxBrightness(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterBrightnessProxy_getMinBrightness")]
        public static extern int ICaptureParameterBrightnessProxy_getMinBrightness(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterBrightnessProxy_setBrightness")]
        public static extern void ICaptureParameterBrightnessProxy_setBrightness(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterBrightnessReferenceWindowProxy_getNormalizedCenterColumn")]
        public static extern double ICaptureParameterBrightnessReferenceWindowProxy_getNormalizedCenterColumn(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterBrightnessReferenceWindowProxy_getNormalizedCenterRow")]
        public static extern double ICaptureParameterBrightnessReferenceWindowProxy_getNormalizedCenterRow(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterBrightnessReferenceWindowProxy_getNormalizedWindowSize")]
        public static extern double ICaptureParameterBrightnessReferenceWindowProxy_getNormalizedWindowSize(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterBrightnessReferenceWindowProxy_setNormalizedCenterColumn")]
        public static extern void ICaptureParameterBrightnessReferenceWindowProxy_setNormalizedCenterColumn(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterBrightnessReferenceWindowProxy_setNormalizedCenterRow")]
        public static extern void ICaptureParameterBrightnessReferenceWindowProxy_setNormalizedCenterRow(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterBrightnessReferenceWindowProxy_setNormalizedWindowSize")]
        public static extern void ICaptureParameterBrightnessReferenceWindowProxy_setNormalizedWindowSize(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterDynamicRangeProxy_getDynamicRange")]
        public static extern int ICaptureParameterDynamicRangeProxy_getDynamicRange(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterDynamicRangeProxy_setDynamicRange")]
        public static extern void ICaptureParameterDynamicRangeProxy_setDynamicRange(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterDynamicRangeProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterDynamicRangeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameProxy_createFrame")]
        public static extern IntPtr ICaptureParameterFrameProxy_createFrame(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameProxy_getDefaultFrame")]
        public static extern IntPtr ICaptureParameterFrameProxy_getDefaultFrame(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameProxy_getFrame")]
        public static extern IntPtr ICaptureParameterFrameProxy_getFrame(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameProxy_listAllFrameTypes")]
        public static extern nint ICaptureParameterFrameProxy_listAllFrameTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameProxy_setFrame")]
        public static extern void ICaptureParameterFrameProxy_setFrame(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterFrameProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameRateMaximumProxy_getFrameRateMaximum")]
        public static extern int ICaptureParameterFrameRateMaximumProxy_getFrameRateMaximum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameRateMaximumProxy_isSupported")]
        public static extern bool ICaptureParameterFrameRateMaximumProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameRateMaximumProxy_listSupportedFrameRates")]
        public static extern nint ICaptureParameterFrameRateMaximumProxy_listSupportedFrameRates(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameRateMaximumProxy_setFrameRateMaximum")]
        public static extern void ICaptureParameterFrameRateMaximumProxy_setFrameRateMaximum(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterFrameRateMaximumProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterFrameRateMaximumProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageFormatProxy_createImageFormat")]
        public static extern IntPtr ICaptureParameterImageFormatProxy_createImageFormat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageFormatProxy_getDefaultImageFormat")]
        public static extern IntPtr ICaptureParameterImageFormatProxy_getDefaultImageFormat(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageFormatProxy_getImageFormat")]
        public static extern IntPtr ICaptureParameterImageFormatProxy_getImageFormat(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageFormatProxy_isSupported")]
        public static extern bool ICaptureParameterImageFormatProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageFormatProxy_listSupportedImageFormatTypes")]
        public static extern IntPtr ICaptureParameterImageFormatProxy_listSupportedImageFormatTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageFormatProxy_setImageFormat")]
        public static extern void ICaptureParameterImageFormatProxy_setImageFormat(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageFormatProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterImageFormatProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageResolutionProxy_getResolution")]
        public static extern int ICaptureParameterImageResolutionProxy_getResolution(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageResolutionProxy_isSupported")]
        public static extern bool ICaptureParameterImageResolutionProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageResolutionProxy_listSupportedResolutions")]
        public static extern IntPtr ICaptureParameterImageResolutionProxy_listSupportedResolutions(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageResolutionProxy_setResolution")]
        public static extern void ICaptureParameterImageResolutionProxy_setResolution(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterImageResolutionProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterImageResolutionProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterOpticalZoomProxy_getMagnification")]
        public static extern double ICaptureParameterOpticalZoomProxy_getMagnification(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterOpticalZoomProxy_getNumberOfSteps")]
        public static extern int ICaptureParameterOpticalZoomProxy_getNumberOfSteps(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterOpticalZoomProxy_getZoomStep")]
        public static extern int ICaptureParameterOpticalZoomProxy_getZoomStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterOpticalZoomProxy_setZoomStep")]
        public static extern void ICaptureParameterOpticalZoomProxy_setZoomStep(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterOpticalZoomProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterOpticalZoomProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaExposureModeProxy_getExposureMode")]
        public static extern int ICaptureParameterPanoramaExposureModeProxy_getExposureMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaExposureModeProxy_isSupported")]
        public static extern bool ICaptureParameterPanoramaExposureModeProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaExposureModeProxy_listSupportedExposureModes")]
        public static extern IntPtr ICaptureParameterPanoramaExposureModeProxy_listSupportedExposureModes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaExposureModeProxy_setExposureMode")]
        public static extern void ICaptureParameterPanoramaExposureModeProxy_setExposureMode(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaExposureModeProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterPanoramaExposureModeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaOverlapProxy_getOverlap")]
        public static extern int ICaptureParameterPanoramaOverlapProxy_getOverlap(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaOverlapProxy_setOverlap")]
        public static extern void ICaptureParameterPanoramaOverlapProxy_setOverlap(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaOverlapProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterPanoramaOverlapProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaResolutionProxy_getResolution")]
        public static extern int ICaptureParameterPanoramaResolutionProxy_getResolution(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaResolutionProxy_isSupported")]
        public static extern bool ICaptureParameterPanoramaResolutionProxy_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaResolutionProxy_listSupportedResolutions")]
        public static extern IntPtr ICaptureParameterPanoramaResolutionProxy_listSupportedResolutions(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaResolutionProxy_setResolution")]
        public static extern void ICaptureParameterPanoramaResolutionProxy_setResolution(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterPanoramaResolutionProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterPanoramaResolutionProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterBrightness")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterBrightness(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterBrightnessReferenceWindow")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterBrightnessReferenceWindow(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterDynamicRange")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterDynamicRange(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterFrame")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterFrame(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterFrameRateMaximum")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterFrameRateMaximum(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterImageFormat")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterImageFormat(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterImageResolution")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterImageResolution(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterOpticalZoom")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterOpticalZoom(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterPanoramaExposureMode")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterPanoramaExposureMode(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterPanoramaOverlap")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterPanoramaOverlap(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterPanoramaResolution")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterPanoramaResolution(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterSharpness")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterSharpness(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterVideoDigitalZoom")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterVideoDigitalZoom(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterVideoQuality")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterVideoQuality(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterVideoResolution")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterVideoResolution(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getCaptureParameterWhiteBalance")]
        public static extern IntPtr ICaptureParameterProxy_getCaptureParameterWhiteBalance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterProxy_getType")]
        public static extern int ICaptureParameterProxy_getType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterSharpnessProxy_getMaxSharpnessValue")]
        public static extern int ICaptureParameterSharpnessProxy_getMaxSharpnessValue(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterSharpnessProxy_getSharpnessModifier")]
        public static extern int ICaptureParameterSharpnessProxy_getSharpnessModifier(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterSharpnessProxy_setSharpnessModifier")]
        public static extern void ICaptureParameterSharpnessProxy_setSharpnessModifier(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterSharpnessProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterSharpnessProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_Add")]
        public static extern void ICaptureParameterVector_Add(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_AddRange")]
        public static extern void ICaptureParameterVector_AddRange(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_capacity")]
        public static extern uint ICaptureParameterVector_capacity(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_Clear")]
        public static extern void ICaptureParameterVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_Contains")]
        public static extern bool ICaptureParameterVector_Contains(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_getitem")]
        public static extern IntPtr ICaptureParameterVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_getitemcopy")]
        public static extern IntPtr ICaptureParameterVector_getitemcopy(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_GetRange")]
        public static extern IntPtr ICaptureParameterVector_GetRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_IndexOf")]
        public static extern int ICaptureParameterVector_IndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_Insert")]
        public static extern void ICaptureParameterVector_Insert(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_InsertRange")]
        public static extern void ICaptureParameterVector_InsertRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_LastIndexOf")]
        public static extern int ICaptureParameterVector_LastIndexOf(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_Remove")]
        public static extern bool ICaptureParameterVector_Remove(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_RemoveAt")]
        public static extern void ICaptureParameterVector_RemoveAt(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_RemoveRange")]
        public static extern void ICaptureParameterVector_RemoveRange(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_Repeat")]
        public static extern IntPtr ICaptureParameterVector_Repeat(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_reserve")]
        public static extern void ICaptureParameterVector_reserve(HandleRef jarg1, uint jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_Reverse__SWIG_0")]
        public static extern void ICaptureParameterVector_Reverse__SWIG_0(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_Reverse__SWIG_1")]
        public static extern void ICaptureParameterVector_Reverse__SWIG_1(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_setitem")]
        public static extern void ICaptureParameterVector_setitem(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_SetRange")]
        public static extern void ICaptureParameterVector_SetRange(HandleRef jarg1, int jarg2, HandleRef jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVector_size")]
        public static extern uint ICaptureParameterVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoDigitalZoomProxy_getMagnification")]
        public static extern double ICaptureParameterVideoDigitalZoomProxy_getMagnification(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoDigitalZoomProxy_getNumberOfSteps")]
        public static extern int ICaptureParameterVideoDigitalZoomProxy_getNumberOfSteps(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoDigitalZoomProxy_getZoomStep")]
        public static extern int ICaptureParameterVideoDigitalZoomProxy_getZoomStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoDigitalZoomProxy_setZoomStep")]
        public static extern void ICaptureParameterVideoDigitalZoomProxy_setZoomStep(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoDigitalZoomProxy_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterVideoDigitalZoomProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoQuality_getVideoQuality")]
        public static extern double ICaptureParameterVideoQuality_getVideoQuality(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoQuality_setVideoQuality")]
        public static extern void ICaptureParameterVideoQuality_setVideoQuality(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoQuality_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterVideoQuality_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoResolution_getResolution")]
        public static extern int ICaptureParameterVideoResolution_getResolution(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoResolution_isSupported")]
        public static extern bool ICaptureParameterVideoResolution_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoResolution_listSupportedResolutions")]
        public static extern IntPtr ICaptureParameterVideoResolution_listSupportedResolutions(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoResolution_setResolution")]
        public static extern void ICaptureParameterVideoResolution_setResolution(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterVideoResolution_SWIGUpcast")]
        public static extern IntPtr ICaptureParameterVideoResolution_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterWhiteBalance_getWhiteBalanceType")]
        public static extern int ICaptureParameterWhiteBalance_getWhiteBalanceType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterWhiteBalance_isSupported")]
        public static extern bool ICaptureParameterWhiteBalance_isSupported(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterWhiteBalance_listSupportedWhiteBalanceTypes")]
        public static extern IntPtr ICaptureParameterWhiteBalance_listSupportedWhiteBalanceTypes(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ICaptureParameterWhiteBalance_setWhiteBalanceType")]
        public static extern void ICaptureParameterWhiteBalance_setWhiteBalanceType(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_id")]
        public static extern int PanoramaStateUpdateEventProxy_getState(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IExposure_getExposureType")]
        public static extern int IExposure_getExposureType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IExposureAutomatic_SWIGUpcast")]
        public static extern IntPtr IExposureAutomatic_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IExposureManual_getMaxExposureMilliseconds")]
        public static extern double IExposureManual_getMaxExposureMilliseconds(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IExposureManual_getMilliseconds")]
        public static extern double IExposureManual_getMilliseconds(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IExposureManual_getMinExposureMilliseconds")]
        public static extern double IExposureManual_getMinExposureMilliseconds(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IExposureManual_setMilliseconds")]
        public static extern void IExposureManual_setMilliseconds(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IExposureManual_SWIGUpcast")]
        public static extern IntPtr IExposureManual_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IFrameDecoderProxy_DecodeFrame")]
        public static extern int IFrameDecoderProxy_DecodeFrame(HandleRef jarg1, byte[] jarg2, byte[] jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IFrameDecoderProxy_InitDecoder")]
        public static extern void IFrameDecoderProxy_InitDecoder(HandleRef jarg1, int jarg2, int jarg3);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureParameterProxy_SWIGUpcast")]
        public static extern IntPtr IImageCaptureParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureProxy_getFormat")]
        public static extern int IImageCaptureProxy_getFormat(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureProxy_getHeight")]
        public static extern int IImageCaptureProxy_getHeight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureProxy_getIImageCapture")]
        public static extern IntPtr IImageCaptureProxy_getIImageCapture(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureProxy_getProperty")]
        public static extern IntPtr IImageCaptureProxy_getProperty(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureProxy_getStream")]
        public static extern int IImageCaptureProxy_getStream(HandleRef jarg1, byte[] jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureProxy_getStreamLength")]
        public static extern int IImageCaptureProxy_getStreamLength(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureProxy_getTimeStamp")]
        public static extern double IImageCaptureProxy_getTimeStamp(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureProxy_getWidth")]
        public static extern int IImageCaptureProxy_getWidth(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureProxy_hasProperty")]
        public static extern bool IImageCaptureProxy_hasProperty(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageCaptureProxy_SWIGUpcast")]
        public static extern IntPtr IImageCaptureProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageFormatJpegProxy_getQuality")]
        public static extern double IImageFormatJpegProxy_getQuality(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageFormatJpegProxy_setQuality")]
        public static extern void IImageFormatJpegProxy_setQuality(HandleRef jarg1, double jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageFormatJpegProxy_SWIGUpcast")]
        public static extern IntPtr IImageFormatJpegProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageFormatProxy_clone")]
        public static extern IntPtr IImageFormatProxy_clone(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageFormatProxy_getFormatType")]
        public static extern int IImageFormatProxy_getFormatType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImageFormatProxy_getIImageFormatJpeg")]
        public static extern IntPtr IImageFormatProxy_getIImageFormatJpeg(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyCameraSpecsProxy_getContractProperty")]
        public static extern IntPtr IImagePropertyCameraSpecsProxy_getContractProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyCameraSpecsProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyCameraSpecsProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyDigitalZoomStepProxy_getZoomStep")]
        public static extern int IImagePropertyDigitalZoomStepProxy_getZoomStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyDigitalZoomStepProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyDigitalZoomStepProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyExtrinsicCameraRelativeToTelescopeProxy_getContractProperty")]
        public static extern IntPtr IImagePropertyExtrinsicCameraRelativeToTelescopeProxy_getContractProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyExtrinsicCameraRelativeToTelescopeProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyExtrinsicCameraRelativeToTelescopeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyExtrinsicEdmRelativeToTelescopeProxy_getContractProperty")]
        public static extern IntPtr IImagePropertyExtrinsicEdmRelativeToTelescopeProxy_getContractProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyExtrinsicEdmRelativeToTelescopeProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyExtrinsicEdmRelativeToTelescopeProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyExtrinsicTelescopeRelativeToInstrumentProxy_getContractProperty")]
        public static extern IntPtr IImagePropertyExtrinsicTelescopeRelativeToInstrumentProxy_getContractProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyExtrinsicTelescopeRelativeToInstrumentProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyExtrinsicTelescopeRelativeToInstrumentProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyFlipProxy_getFlipType")]
        public static extern int IImagePropertyFlipProxy_getFlipType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyFlipProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyFlipProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyIntrinsicDistortionProxy_getContractProperty")]
        public static extern IntPtr IImagePropertyIntrinsicDistortionProxy_getContractProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyIntrinsicDistortionProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyIntrinsicDistortionProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyIntrinsicImageProxy_getContractProperty")]
        public static extern IntPtr IImagePropertyIntrinsicImageProxy_getContractProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyIntrinsicImageProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyIntrinsicImageProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyIntrinsicProxy_getContractProperty")]
        public static extern IntPtr IImagePropertyIntrinsicProxy_getContractProperty(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyIntrinsicProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyIntrinsicProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyOpticalZoomStepProxy_getZoomStep")]
        public static extern int IImagePropertyOpticalZoomStepProxy_getZoomStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyOpticalZoomStepProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyOpticalZoomStepProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertySlopeDistanceProxy_getSlopeDistance")]
        public static extern double IImagePropertySlopeDistanceProxy_getSlopeDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertySlopeDistanceProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertySlopeDistanceProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyWhiteBalanceProxy_getWhiteBalanceType")]
        public static extern int IImagePropertyWhiteBalanceProxy_getWhiteBalanceType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagePropertyWhiteBalanceProxy_SWIGUpcast")]
        public static extern IntPtr IImagePropertyWhiteBalanceProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getCameraImagePropertyCameraId")]
        public static extern IntPtr IImagingPropertyProxy_getCameraImagePropertyCameraId(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getCameraImagePropertyOrientation")]
        public static extern IntPtr IImagingPropertyProxy_getCameraImagePropertyOrientation(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyCameraSpecs")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyCameraSpecs(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyDigitalZoomStep")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyDigitalZoomStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyExtrinsicCameraRelativeToTelescope")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyExtrinsicCameraRelativeToTelescope(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyExtrinsicEdmRelativeToTelescope")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyExtrinsicEdmRelativeToTelescope(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyExtrinsicTelescopeRelativeToInstrument")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyExtrinsicTelescopeRelativeToInstrument(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyFlip")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyFlip(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyIntrinsic")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyIntrinsic(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyIntrinsicDistortion")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyIntrinsicDistortion(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyIntrinsicImage")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyIntrinsicImage(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyOpticalZoomStep")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyOpticalZoomStep(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertySlopeDistance")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertySlopeDistance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagePropertyWhiteBalance")]
        public static extern IntPtr IImagingPropertyProxy_getImagePropertyWhiteBalance(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IImagingPropertyProxy_getImagingPropertyType")]
        public static extern int IImagingPropertyProxy_getImagingPropertyType(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageFormatTypeVector_Add")]
        public static extern void ImageFormatTypeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageFormatTypeVector_Clear")]
        public static extern void ImageFormatTypeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageFormatTypeVector_getitem")]
        public static extern int ImageFormatTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageFormatTypeVector_size")]
        public static extern uint ImageFormatTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageProperty_getImageHeight")]
        public static extern int ImageProperty_getImageHeight(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageProperty_getImageWidth")]
        public static extern int ImageProperty_getImageWidth(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageProperty_getSourceColumnInPixel")]
        public static extern int ImageProperty_getSourceColumnInPixel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageProperty_getSourceHeightInPixel")]
        public static extern int ImageProperty_getSourceHeightInPixel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageProperty_getSourceRowInPixel")]
        public static extern int ImageProperty_getSourceRowInPixel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageProperty_getSourceWidthInPixel")]
        public static extern int ImageProperty_getSourceWidthInPixel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImageUpdateEventProxy_getImage")]
        public static extern IntPtr ImageUpdateEventProxy_getImage(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImagingPropertyTypeVector_getitem")]
        public static extern int ImagingPropertyTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ImagingPropertyTypeVector_size")]
        public static extern uint ImagingPropertyTypeVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicDistortionProperty_getAngularMagnification")]
        public static extern double IntrinsicDistortionProperty_getAngularMagnification(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicDistortionProperty_getAsymmetricCol")]
        public static extern double IntrinsicDistortionProperty_getAsymmetricCol(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicDistortionProperty_getAsymmetricRow")]
        public static extern double IntrinsicDistortionProperty_getAsymmetricRow(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicDistortionProperty_getLens")]
        public static extern int IntrinsicDistortionProperty_getLens(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicDistortionProperty_getSymmetric2")]
        public static extern double IntrinsicDistortionProperty_getSymmetric2(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicDistortionProperty_getSymmetric4")]
        public static extern double IntrinsicDistortionProperty_getSymmetric4(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicDistortionProperty_getSymmetric6")]
        public static extern double IntrinsicDistortionProperty_getSymmetric6(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicDistortionProperty_getSymmetric8")]
        public static extern double IntrinsicDistortionProperty_getSymmetric8(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicProperty_getHeightInPixel")]
        public static extern int IntrinsicProperty_getHeightInPixel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicProperty_getPrincipalDistanceInPixel")]
        public static extern double IntrinsicProperty_getPrincipalDistanceInPixel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicProperty_getPrincipalPointColumnInPixel")]
        public static extern double IntrinsicProperty_getPrincipalPointColumnInPixel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicProperty_getPrincipalPointRowInPixel")]
        public static extern double IntrinsicProperty_getPrincipalPointRowInPixel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IntrinsicProperty_getWidthInPixel")]
        public static extern int IntrinsicProperty_getWidthInPixel(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramaEstimateProxy_getImagesCompleted")]
        public static extern int IPanoramaEstimateProxy_getImagesCompleted(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramaEstimateProxy_getImagesTotal")]
        public static extern int IPanoramaEstimateProxy_getImagesTotal(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramaEstimateProxy_getTimeEstimate")]
        public static extern IntPtr IPanoramaEstimateProxy_getTimeEstimate(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramaImageListenerProxy_director_connect_onPanoramaUpdate_PanoramaImageListener_DelegateOverhead")]
        public static extern void IPanoramaImageListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IPanoramaImageListenerProxy.SwigDelegateIPanoramaImageListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramaImageListenerProxy_onPanoramaUpdate")]
        public static extern void IPanoramaImageListenerProxy_onPanoramaUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramaStateListenerProxy_director_connect")]
        public static extern void IPanoramaStateListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IPanoramaStateListenerProxy.StateChangeCallback jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramaStateListenerProxy_onPanoramaStateChange")]
        public static extern void IPanoramaStateListenerProxy_onPanoramaStateChange(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramaStatusListenerProxy_director_connect")]
        public static extern void IPanoramaStatusListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IPanoramaStatusListenerProxy.StatusChangeCallback jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramaStatusListenerProxy_onPanoramaStatusChange")]
        public static extern void IPanoramaStatusListenerProxy_onPanoramaStatusChange(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramicCaptureParameterProxy_SWIGUpcast")]
        public static extern IntPtr IPanoramicCaptureParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramicCaptureParameterVector_getitem")]
        public static extern IntPtr IPanoramicCaptureParameterVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IPanoramicCaptureParameterVector_size")]
        public static extern uint IPanoramicCaptureParameterVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IVideoCaptureParameterProxy_SWIGUpcast")]
        public static extern IntPtr IVideoCaptureParameterProxy_SWIGUpcast(IntPtr jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IVideoCaptureParameterVector_getitem")]
        public static extern IntPtr IVideoCaptureParameterVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_IVideoCaptureParameterVector_size")]
        public static extern uint IVideoCaptureParameterVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_iy")]
        public static extern void delete_IVideoStreamingUpdateListenerProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_iz")]
        public static extern void IVideoStreamingUpdateListenerProxy_videoStreamingUpdate(HandleRef jarg1, HandleRef jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ja")]
        public static extern IntPtr new_IVideoStreamingUpdateListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_jb")]
        public static extern void IVideoStreamingUpdateListenerProxy_director_connect(HandleRef jarg1, global::Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IVideoStreamingUpdateListenerProxy.SwigDelegateIVideoStreamingUpdateListenerProxy_0 jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_CameraInformationVector")]
        public static extern IntPtr new_CameraInformationVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_CaptureParameterTypeVector")]
        public static extern IntPtr new_CaptureParameterTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_FocusChangedEventProxy")]
        public static extern IntPtr new_FocusChangedEventProxy(double jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_FocusModeChangedEventProxy")]
        public static extern IntPtr new_FocusModeChangedEventProxy(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_FocusModeVectorVision")]
        public static extern IntPtr new_FocusModeVectorVision();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_FocusStateChangedEventProxy")]
        public static extern IntPtr new_FocusStateChangedEventProxy(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_FrameRateVector")]
        public static extern IntPtr new_FrameRateVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_FrameTypeVector")]
        public static extern IntPtr new_FrameTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_ICaptureParameterVector__SWIG_0")]
        public static extern IntPtr new_ICaptureParameterVector__SWIG_0();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_ICaptureParameterVector__SWIG_1")]
        public static extern IntPtr new_ICaptureParameterVector__SWIG_1(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_ICaptureParameterVector__SWIG_2")]
        public static extern IntPtr new_ICaptureParameterVector__SWIG_2(int jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_ImageFormatTypeVector")]
        public static extern IntPtr new_ImageFormatTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_ImageUpdateEventProxy")]
        public static extern IntPtr new_ImageUpdateEventProxy(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_ImagingPropertyTypeVector")]
        public static extern IntPtr new_ImagingPropertyTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_IPanoramaImageListenerProxy")]
        public static extern IntPtr new_IPanoramaImageListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_IPanoramaStateListenerProxy")]
        public static extern IntPtr new_IPanoramaStateListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_IPanoramaStatusListenerProxy")]
        public static extern IntPtr new_IPanoramaStatusListenerProxy();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_IPanoramicCaptureParameterVector")]
        public static extern IntPtr new_IPanoramicCaptureParameterVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_IVideoCaptureParameterVector")]
        public static extern IntPtr new_IVideoCaptureParameterVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_PanoramaUpdateEventProxy__SWIG_0")]
        public static extern IntPtr new_PanoramaUpdateEventProxy__SWIG_0(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_ResolutionVector")]
        public static extern IntPtr new_ResolutionVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_StringVectorVision")]
        public static extern IntPtr new_StringVectorVision();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_new_WhiteBalanceTypeVector")]
        public static extern IntPtr new_WhiteBalanceTypeVector();

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_PanoramaUpdateEventProxy_getCapture")]
        public static extern IntPtr PanoramaUpdateEventProxy_getCapture(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_PanoramaUpdateEventProxy_getImageIndex")]
        public static extern int PanoramaUpdateEventProxy_getImageIndex(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ResolutionVector_getitem")]
        public static extern int ResolutionVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_ResolutionVector_size")]
        public static extern uint ResolutionVector_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_StringVectorVision_getitem")]
        public static extern string StringVectorVision_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_StringVectorVision_size")]
        public static extern uint StringVectorVision_size(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_VideoStreamingUpdateEventProxy_getImageCapture")]
        public static extern IntPtr VideoStreamingUpdateEventProxy_getImageCapture(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_WhiteBalanceTypeVector_Add")]
        public static extern void WhiteBalanceTypeVector_Add(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_WhiteBalanceTypeVector_Clear")]
        public static extern void WhiteBalanceTypeVector_Clear(HandleRef jarg1);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_WhiteBalanceTypeVector_getitem")]
        public static extern int WhiteBalanceTypeVector_getitem(HandleRef jarg1, int jarg2);

        [DllImport("Brimeto.Brasatec.CSWrapped.Vision.dll", EntryPoint="CSharp_BrimetoBrasatecVision_WhiteBalanceTypeVector_size")]
        public static extern uint WhiteBalanceTypeVector_size(HandleRef jarg1);

}

}
