/*
 * Wraps single instrument protocol requests as blocking methods on the instrument class, covering
 * camera collimation, autofocus and laser-focus offsets, laser pointer collimation, tilt, turning,
 * the stepper and joystick motion. Most methods build a request, cast double arguments to TD64 (or
 * TS16/TU16), send it through deviceHandler, arr, deviceHandler2, PrimarySession or the
 * SendRequest helpers, and cast the response fields back to double. Where the status is checked
 * inline, a failed request becomes an exception from instrumentHost.MapToException with the
 * connection's root causes, so the caller gets either the outputs or an exception. Camera
 * operations branch on the long-range camera, which uses pixel-position requests, while every
 * other camera uses angle-based collimation requests addressed by camera slot. The apply and set
 * variants then activate a camera through the CameraManager, and turning or stopping calls that
 * wait for a completion event pass 5000 to SendRequestAndAwaitEvent.
 */
using System;
using Brimeto.Core.XnpProtocol;
using Brimeto.Brasatec.Interfaces.Tilt;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Driver.XNPCommon;
using Brimeto.Types;
using Brimeto.Xnp.Wrapper;

namespace DeviceMessages
{
    internal partial class SxSeriesInstrument : WelvotroInstrument
    {
        #region MeasurementValues For Camera Operation
        /// <summary>
        /// For the long-range camera the four values are face-1 and face-2 pixel X/Y; the device
        /// returns a column and row, and ComputeAngles turns them into the angular error using the
        /// session's pixel size. For any other camera they are face-1 and face-2
        /// horizontal/vertical angles, and the device returns the error angles directly.
        /// </summary>
        internal void ReadCameraOffsets(CameraInformation cameraInfo, double measurementFace1Value1, double measurementFace1Value2,
                                                                                            double measurementFace2Value1, double measurementFace2Value2, out Point2D error)
        {
            if (cameraInfo == CameraInformation.LongRangeCamera)
            {
                short column;
                short row;
                RequestPixelPosition(measurementFace1Value1, measurementFace1Value2, measurementFace2Value1, measurementFace2Value2, out column, out row);
                // Reads the pixel size from the current session's camera intrinsics, so the
                // session must have camera properties before this branch runs.
                double pixelSize = currentSession.CameraProperties.Intrinsic.PixelSize.Value;
                ComputeAngles(column, row, pixelSize, out error);
            }
            else
            {
                RequestCameraOffsets(cameraInfo, measurementFace1Value1, measurementFace1Value2, measurementFace2Value1, measurementFace2Value2, out error);
            }
        }

        /// <summary>
        /// Sends both face pixel positions to deviceHandler and returns the column and row the
        /// device computes from them.
        /// </summary>
        private void RequestPixelPosition(double pixelXF1, double pixelYF1, double pixelXF2, double pixelYF2, out short column, out short row)
        {
            CalculateUserCorrectionOfPlummetRotationCenterVgaRequest data = new CalculateUserCorrectionOfPlummetRotationCenterVgaRequest();
            data.MeasurementF1 = new PixelPosition((TD64)pixelXF1, (TD64)pixelYF1);
            data.MeasurementF2 = new PixelPosition((TD64)pixelXF2, (TD64)pixelYF2);

            IRequestInfo requestInfo = deviceHandler.SendRequest(data, out CalculateUserCorrectionResponse dataResponse);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
            // The response values are explicitly cast to short before they are handed to
            // ComputeAngles.
            column = (short)dataResponse.Column;
            row = (short)dataResponse.Row;
        }

        /// <summary>
        /// Sends face-1 and face-2 angle pairs for the given camera slot through arr and returns
        /// the computed horizontal and vertical error angles.
        /// </summary>
        private void RequestCameraOffsets(CameraInformation cameraInfo, double haF1, double vaF1, double haF2, double vaF2, out Point2D error)
        {
            CalculateCollimationRequest data = new CalculateCollimationRequest();
            data.MeasurementF1 = new DualAxisValue((TD64)haF1, (TD64)vaF1);
            data.MeasurementF2 = new DualAxisValue((TD64)haF2, (TD64)vaF2);
            // The same ToCameraSlot conversion is used by the update and set collimation requests,
            // so all three address the same camera for a given CameraInformation.
            data.CameraId = ToCameraSlot(cameraInfo);

            IRequestInfo requestInfo = arr.SendRequest(data, out CalculateCollimationResponse dataResponse);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
            // X takes the horizontal angle and Y the vertical angle of the response.
            error.X = (double)dataResponse.HorizontalAngle;
            error.Y = (double)dataResponse.VerticalAngle;
        }
        #endregion

        #region Set Pixel At Collimation
        /// <summary>
        /// Uses the same camera branch and value meanings as ReadCameraOffsets, but sends the
        /// update requests, whose responses are not read.
        /// </summary>
        internal void ApplyMeasurement(CameraInformation cameraInfo, double measurementFace1Value1, double measurementFace1Value2, double measurementFace2Value1, double measurementFace2Value2)
        {
            if (cameraInfo == CameraInformation.LongRangeCamera)
            {
                SendFaceMeasurement(measurementFace1Value1, measurementFace1Value2, measurementFace2Value1, measurementFace2Value2);
            }
            else
            {
                SendCameraMeasurement(cameraInfo, measurementFace1Value1, measurementFace1Value2, measurementFace2Value1, measurementFace2Value2);
            }
            // Reached only if the update succeeded, because a failed request throws before this
            // line, so a camera is activated only after its correction has been sent.
            instrumentHost.GetInterfaceInternal<CameraManager>().Activate(cameraInfo);
        }
        private void SendFaceMeasurement(double pixelXF1, double pixelYF1, double pixelXF2, double pixelYF2)
        {
            UpdateUserCorrectionOfPlummetRotationCenterVgaRequest data = new UpdateUserCorrectionOfPlummetRotationCenterVgaRequest();
            data.MeasurementF1 = new PixelPosition((TD64)pixelXF1, (TD64)pixelYF1);
            data.MeasurementF2 = new PixelPosition((TD64)pixelXF2, (TD64)pixelYF2);
            // Only the request status is used; dataResponse is discarded.
            IRequestInfo requestInfo = deviceHandler.SendRequest(data, out UpdateUserCorrectionOfPlummetRotationCenterVgaResponse dataResponse);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }

        private void SendCameraMeasurement(CameraInformation cameraInfo, double haF1, double vaF1, double haF2, double vaF2)
        {
            UpdateCollimationRequest data = new UpdateCollimationRequest();
            data.MeasurementF1 = new DualAxisValue((TD64)haF1, (TD64)vaF1);
            data.MeasurementF2 = new DualAxisValue((TD64)haF2, (TD64)vaF2);
            data.CameraId = ToCameraSlot(cameraInfo);

            IRequestInfo requestInfo = arr.SendRequest(data, out UpdateCollimationResponse dataResponse);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }
        #endregion

        #region Collimation At Target
        /// <summary>
        /// Sends a zero correction to the selected camera: column 0 and row 0 for the long-range
        /// camera, 0 horizontal and 0 vertical angle for any other. It then activates that camera.
        /// </summary>
        internal void ApplyCameraOffset(CameraInformation cameraInfo)
        {
            if (cameraInfo == CameraInformation.LongRangeCamera)
            {
                SendPixelPosition(0, 0);
            }
            else
            {
                SendCollimation(cameraInfo, 0, 0);
            }
            instrumentHost.GetInterfaceInternal<CameraManager>().Activate(cameraInfo);
        }
        private void SendPixelPosition(short column, short row)
        {
            SetUserCorrectionOfPlummetRotationCenterVgaRequest data = new SetUserCorrectionOfPlummetRotationCenterVgaRequest();
            // The short arguments are cast into the protocol's TS16 fields.
            data.Column = (TS16)column;
            data.Row = (TS16)row;

            IRequestInfo requestInfo = deviceHandler.SendRequest(data, out SetUserCorrectionOfPlummetRotationCenterVgaResponse dataResponse);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }

        private void SendCollimation(CameraInformation cameraInfo, double haColl, double vaColl)
        {
            SetCollimationRequest data = new SetCollimationRequest();
            data.HorizontalAngle = (TD64)haColl;
            data.VerticalAngle = (TD64)vaColl;
            data.CameraId = ToCameraSlot(cameraInfo);
            IRequestInfo requestInfo = arr.SendRequest(data, out SetCollimationResponse dataResponse);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }
        #endregion

        #region Auto Focus Calibration
        /// <summary>
        /// Reads the stored autofocus calibration offsets for both faces through arr.
        /// </summary>
        internal void GetFaceOffsets(out double offsetFace1, out double offsetFace2)
        {
            GetUserAutoFocusCalibrationRequest request = new GetUserAutoFocusCalibrationRequest();
            IRequestInfo requestInfo = arr.SendRequest(request, out GetUserAutoFocusCalibrationResponse response);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
            offsetFace1 = (double)response.Face1Offset;
            offsetFace2 = (double)response.Face2Offset;
        }


        /// <summary>
        /// Takes no inputs; the device calculates a single autofocus offset and it is returned as a
        /// double.
        /// </summary>
        internal void GetOffset(out double offset)
        {
            CalculateUserAutoFocusCalibrationRequest request = new CalculateUserAutoFocusCalibrationRequest();
            IRequestInfo requestInfo = arr.SendRequest(request, out CalculateUserAutoFocusCalibrationResponse response);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
            offset = (double)response.Offset;
        }

        
        /// <summary>
        /// Writes both face offsets, then activates the short-range camera whatever camera was
        /// active before; activation is skipped if the write fails.
        /// </summary>
        internal void SetFaceOffsetsFromAngles(double offsetFace1, double offsetFace2)
        {
            SetUserAutoFocusCalibrationRequest request = new SetUserAutoFocusCalibrationRequest((TD64)offsetFace1, (TD64)offsetFace2);
            IRequestInfo requestInfo = arr.SendRequest(request, out SetUserAutoFocusCalibrationResponse response);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
            instrumentHost.GetInterfaceInternal<CameraManager>().Activate(CameraInformation.ShortRangeCamera);
        }
        #endregion

        #region Laser Pointer Collimation
        /// <summary>
        /// Reads the stored laser pointer collimation horizontal and vertical angles through
        /// deviceHandler2.
        /// </summary>
        internal void GetAngles(out double ha, out double va)
        {
            GetLaserPointerCollimationCalibrationRequest request = new GetLaserPointerCollimationCalibrationRequest();
            IRequestInfo requestInfo = deviceHandler2.SendRequest(request, out LaserPointerCollimationCalibrationResponse response);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
            ha = (double)response.HorizontalAngle;
            va = (double)response.VerticalAngle;
        }

        /// <summary>
        /// Value1 and Value2 of each face are paired into a DualAxisValue for that face; result1
        /// receives the response's Ha and result2 its Va.
        /// </summary>
        internal void ReadMeasurementResults(double measurementFace1Value1, double measurementFace1Value2, double measurementFace2Value1, double measurementFace2Value2, out double result1, out double result2)
        {
            CalculateLaserPointerCollimationCalibrationRequest request = new CalculateLaserPointerCollimationCalibrationRequest();
            request.MeasurementF1 = new DualAxisValue((TD64)measurementFace1Value1, (TD64)measurementFace1Value2);
            request.MeasurementF2 = new DualAxisValue((TD64)measurementFace2Value1, (TD64)measurementFace2Value2);
            IRequestInfo requestInfo = deviceHandler2.SendRequest(request, out CalculateLaserPointerCollimationCalibrationResponse response);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
            result1 = (double)response.Ha;
            result2 = (double)response.Va;
        }

        /// <summary>
        /// Writes the laser pointer collimation angles through deviceHandler2; the response is not
        /// read.
        /// </summary>
        internal void SetAngles(double ha, double va)
        {
            SetLaserPointerCollimationCalibrationRequest request = new SetLaserPointerCollimationCalibrationRequest();
            request.Ha = (TD64)ha;
            request.Va = (TD64)va;
            IRequestInfo requestInfo = deviceHandler2.SendRequest(request, out SetLaserPointerCollimationCalibrationResponse response);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }


        #endregion

        #region Laser Focus Calibration
        /// <summary>
        /// Status handling here is left to SendRequestForResponse instead of the inline IsOk check
        /// used by the neighbouring methods.
        /// </summary>
        internal void GetStoredFaceOffsets(out double offsetFace1, out double offsetFace2)
        {
            GetUserLaserFocusCalibrationRequest request = new GetUserLaserFocusCalibrationRequest();
            GetUserLaserFocusCalibrationResponse response;
            SendRequestForResponse<GetUserLaserFocusCalibrationResponse>(request, out response);
            offsetFace1 = (double)response.Face1Offset;
            offsetFace2 = (double)response.Face2Offset;
        }

        /// <summary>
        /// Asks deviceHandler2 to calculate a laser-focus offset with no inputs and returns it.
        /// </summary>
        internal void GetStepperOffset(out double offset)
        {
            CalculateUserLaserFocusCalibrationRequest request = new CalculateUserLaserFocusCalibrationRequest();
            IRequestInfo requestInfo = deviceHandler2.SendRequest(request, out CalculateUserLaserFocusCalibrationResponse response);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
            offset = (double)response.Offset;
        }

        /// <summary>
        /// Writes both laser-focus face offsets; unlike the autofocus setter, no camera is
        /// activated afterwards.
        /// </summary>
        internal void SetStoredFaceOffsets(double offsetFace1, double offsetFace2)
        {
            SetUserLaserFocusCalibrationRequest request = new SetUserLaserFocusCalibrationRequest((TD64)offsetFace1, (TD64)offsetFace2);
            IRequestInfo requestInfo = deviceHandler2.SendRequest(request, out SetUserLaserFocusCalibrationResponse response);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }
        #endregion

        #region Tilt
        /// <summary>
        /// Answers from the capability list only; no request is sent.
        /// </summary>
        internal bool IsCompensationEnabled()
        {
            return HasCapability(CapabilityId.Compensation);
        }

        /// <summary>
        /// Queries the tilt compensation state and returns true only when it is On; any other state
        /// gives false.
        /// </summary>
        internal bool IsCameraReady()
        {
            TiltCompensationRequest request = new TiltCompensationRequest();
            TiltCompensationResponse response;
            SendRequestForResponse<TiltCompensationResponse>(request, out response);
            return response.State == TiltCompensationState.On;
        }

        /// <summary>
        /// true sends TiltCompensationState.On, false sends Off.
        /// </summary>
        internal void SetStatusMode(bool value)
        {
            SetTiltCompensationRequest2 request = new SetTiltCompensationRequest2(value ? TiltCompensationState.On : TiltCompensationState.Off);
            SendRequest(request);
        }

        /// <summary>
        /// Blocks in AwaitEvent until a BubbleTiltUpdateEvent2 arrives and returns its BubbleTilt.
        /// </summary>
        public TiltMeasurement ReadTiltData()
        {
            BubbleTiltUpdateEvent2 tiltEvent;
            AwaitEvent<BubbleTiltUpdateEvent2>(out tiltEvent);
            return tiltEvent.BubbleTilt;
        }

        /// <summary>
        /// Sends the start bubble tilt request and accepts CapabilityError as well as Ok, so an
        /// instrument reporting that status does not throw; any other non-Ok status is mapped to an
        /// exception.
        /// </summary>
        internal void WaitForReady()
        {
            StartBubbleTiltRequest2 request = new StartBubbleTiltRequest2();
            IRequestInfo requestInfo = deviceHandler2.SendRequest(request, out StartBubbleTiltResponse2 response);

            if (requestInfo.Status != RequestStatus.Ok
                && requestInfo.Status != RequestStatus.CapabilityError)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }

        /// <summary>
        /// Sends the stop bubble tilt request through SendRequest.
        /// </summary>
        internal void ResetDevice()
        {
            StopBubbleTiltRequest2 request = new StopBubbleTiltRequest2();
            SendRequest(request);
        }

        /// <summary>
        /// Converts the measurement and passes its state, trunnion and sighting to the
        /// LevelTiltSensor interface.
        /// </summary>
        private void ApplyTilt(TiltMeasurement tiltData)
        {
            LevelTilt levelTilt = ConvertTiltData(tiltData);
            instrumentHost.GetInterfaceInternal<LevelTiltSensor>().ApplyTilt(levelTilt.State, levelTilt.Trunnion, levelTilt.Sighting);
        }

        /// <summary>
        /// Maps Normal and Error to Off, Locked to Locked, Setting and MultiWay to Setting, and any
        /// other status to _1Axis. Trunnion and sighting are copied as doubles whatever the state,
        /// so a MultiWay reading with trunnion 0.002 yields LevelTilt(Setting, 0.002, sighting).
        /// </summary>
        internal static LevelTilt ConvertTiltData(TiltMeasurement data)
        {
            TiltState state;
            switch (data.Status)
            {
                case MeasurementStatus.Normal:
                case MeasurementStatus.Error:
                    state = TiltState.Off;
                    break;
                case MeasurementStatus.Locked:
                    state = TiltState.Locked;
                    break;
                case MeasurementStatus.Setting:
                    state = TiltState.Setting;
                    break;
                case MeasurementStatus.MultiWay:
                    state = TiltState.Setting;
                    break;

                default:
                    state = TiltState._1Axis;
                    break;
            }
            return new LevelTilt(state, (double)data.Trunnion, (double)data.Sighting);
        }

        internal bool IsBeamEnabled()
        {
            return HasCapability(CapabilityId.Beam);
        }
        #endregion

        #region Drive and Aiming

        /// <summary>
        /// Sends the change-face request and waits for ChangeFaceCompleteEvent2 with 5000 passed as
        /// the wait value; the event itself is not used.
        /// </summary>
        internal void WaitForCompletion()
        {
            ChangeFaceCompleteEvent2 completeEvent;
            SendRequestAndAwaitEvent<ChangeFaceCompleteEvent2>(new ChangeFaceRequest2(), 5000, out completeEvent);
        }

        /// <summary>
        /// Refreshes the angle data, then truncates Offset4 / π to an int and returns true when
        /// that quotient is even. For Offset4 = 1.0 the quotient is 0, giving true; for 4.0 it is
        /// 1, giving false; for 7.0 it is 2, giving true; for -4.0 it is -1 and -1 % 2 is -1,
        /// giving false.
        /// </summary>
        public bool IsQuarterTurn()
        {
            this.GetLatestAngleData();
            return (int)(angleState.Offset4 / Math.PI) % 2 == 0;
        }

        internal void SetSphericalAngles(Brimeto.Brasatec.SphericalAngles angles)
        {
            // Both angles pass through Helper.CorrectedRadianAngle before being cast to TD64; the
            // first argument is sent as 0.0. The call waits for TurnToCompleteEvent2.
            TurnToRequest2 request = new TurnToRequest2((TD64)0.0, (TD64)Brimeto.Brasatec.Driver.SXSeries.Helper.CorrectedRadianAngle(angles.HorizontalAngle), (TD64)Brimeto.Brasatec.Driver.SXSeries.Helper.CorrectedRadianAngle(angles.VerticalAngle));
            TurnToCompleteEvent2 completeEvent;
            SendRequestAndAwaitEvent<TurnToCompleteEvent2>(request, 5000, out completeEvent);
        }

        /// <summary>
        /// Turns only the vertical axis to the corrected angle, with the speed argument sent as
        /// 0.0, and waits for TurnToCompleteEvent2.
        /// </summary>
        internal void SetVerticalAngle(double va)
        {
            TurnToVaRequest2 request = null;
            TD64 defaultspeed = (TD64)0.0;
            request = new TurnToVaRequest2((TD64)Brimeto.Brasatec.Driver.SXSeries.Helper.CorrectedRadianAngle(va), defaultspeed);
            TurnToCompleteEvent2 completeEvent;
            SendRequestAndAwaitEvent<TurnToCompleteEvent2>(request, 5000, out completeEvent);
        }

        #endregion

        #region Stepper

        /// <summary>
        /// The int is cast to ushort first, so in an unchecked context values outside 0 to 65535
        /// wrap: -1 becomes 65535 and 70000 becomes 4464.
        /// </summary>
        public void MoveStepper(int stepperPosition)
        {
            IRequestInfo requestInfo = PrimarySession.StepperMoveToPos((TU16)(ushort)stepperPosition);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }

        /// <summary>
        /// Gets the valid stepper range
        /// </summary>
        public void GetStepperRange(out int min, out int max)
        {
            // Limits come straight from PrimarySession; a failed call throws after the out values
            // have been assigned by that call.
            IRequestInfo requestInfo = PrimarySession.GetStepperLimits(out min, out max);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }

        /// <summary>
        /// Gets the used stepper position
        /// </summary>
        public void GetStepperPosition(out int position)
        {
            // Reads the current stepper position from PrimarySession and throws if the request
            // fails.
            IRequestInfo requestInfo = PrimarySession.GetCurrentStepperPosition(out position);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }

        public void GetDistance(out double distance)
        {
            // Reads the distance for the current stepper position from PrimarySession and throws
            // if the request fails.
            IRequestInfo requestInfo = PrimarySession.GetCurrentStepperDistance(out distance);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
        }

        #endregion

        #region Motion

        /// <summary>
        /// Turns the instrument at the given speeds
        /// </summary>
        /// <param name="hSpeed">Turning speed of the horizontal axis</param>
        /// <param name="vSpeed">Turning speed of the vertical axis</param>
        internal void SetSpeeds(double hSpeed, double vSpeed)
        {
            // Sends the joystick turn request and returns without waiting for any event, so the
            // turn continues until a stop request is sent.
            SendRequest(new JoystickTurnRequest3((TD64)hSpeed, (TD64)vSpeed));
        }

        /// <summary>
        /// Sends the stop request and blocks until JoystickTurnCompleteEvent2 arrives, passing 5000
        /// as the wait value.
        /// </summary>
        internal void HaltAndWait()
        {
            JoystickTurnCompleteEvent2 completeEvent;
            SendRequestAndAwaitEvent<JoystickTurnCompleteEvent2>(new StopPositioningRequest2(), 5000, out completeEvent);
        }

        /// <summary>
        /// Sends the same stop request as HaltAndWait but returns without waiting for the
        /// completion event.
        /// </summary>
        internal void Halt()
        {
            SendRequest(new StopPositioningRequest2());
        }

        /// <summary>
        /// Returns the result of IsInErrorState unchanged.
        /// </summary>
        internal bool IsBusy()
        {
            return IsInErrorState();
        }

        /// <summary>
        /// Answers from the capability list only; no request is sent.
        /// </summary>
        internal bool IsLevelled()
        {
            return HasCapability(CapabilityId.Levelled);
        }

        /// <summary>
        /// Answers from the capability list only; no request is sent.
        /// </summary>
        internal bool IsLaserOn()
        {
            return HasCapability(CapabilityId.Laser);
        }

        #endregion
    }
}
