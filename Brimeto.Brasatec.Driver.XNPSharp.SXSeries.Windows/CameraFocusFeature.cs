/*
 * Wraps the instrument's stepper and distance calls as a camera focus feature, with range checks
 * and a busy flag. SetFocus and FocusToDistance refuse to start while CurrentFocusState is
 * Focusing. Each then sets the state to Focusing and routes failures inside its try through the
 * sensor's LogAndThrowException. Each sets FocusFinished in a finally, so a failed move does not
 * leave the feature marked busy.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Focus;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Focus;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace DeviceMessages;

internal class CameraFocusFeature : CameraFeatureFocusBase
{
    private readonly InstrumentSensor _sensor;
    private readonly SensorCamera _camera;

    public CameraFocusFeature(InstrumentSensor sensor, SensorCamera camera)
    {
        _sensor = sensor;
        _camera = camera;
        // The stepper limits are read once here, so later changes on the instrument are not seen
        // by SetFocus. GetStepperRange stores the maximum in ActiveScanId and the minimum in
        // ChannelCount.
        base.MaximalStepperPosition = _sensor.Instrument.ActiveScanId;
        base.MinimalStepperPosition = _sensor.Instrument.ChannelCount;
    }

    /// <summary>
    /// Only Manual and Auto are offered; ChangeFocusMode maps them onto the instrument's mode
    /// values.
    /// </summary>
    public override IEnumerable<FocusMode> ListSupportedFocusModes()
    {
        return new FocusMode[2]
        {
            FocusMode.Manual,
            FocusMode.Auto
        };
    }

    public override void SetFocus(int stepperPosition)
    {
        _sensor.CheckConnected();
        // The busy check comes before any state change, so a rejected call leaves the running
        // operation's state untouched.
        if (CurrentFocusState == FocusState.Focusing)
            throw new SensorBusyException("Camera is already focusing");

        CurrentFocusState = FocusState.Focusing;

        try
        {
            // The range checks sit inside the try, so an out-of-range value also goes through
            // LogAndThrowException and the state still ends at FocusFinished. Both bounds are
            // inclusive: with limits 0 to 1000, a value of 1000 passes and 1200 fails.
            if (stepperPosition > base.MaximalStepperPosition)
            {
                throw new ArgumentOutOfRangeException("stepperPosition",
                    $"Value ({stepperPosition}) must not be bigger than maximum ({base.MaximalStepperPosition}).");
            }

            if (stepperPosition < base.MinimalStepperPosition)
            {
                throw new ArgumentOutOfRangeException("stepperPosition",
                    $"Value ({stepperPosition}) must not be smaller than minimum ({base.MinimalStepperPosition}).");
            }

            _sensor.Instrument.MoveStepper(stepperPosition);
        }
        catch (Exception ex)
        {
            _sensor.LogAndThrowException(Logger.GetMethodName(), ex);
        }
        finally
        {
            CurrentFocusState = FocusState.FocusFinished;
        }
    }

    public override int GetFocus()
    {
        _sensor.CheckConnected();
        _sensor.Instrument.GetStepperPosition(out var stepPosition);

        return stepPosition;
    }

    protected override void ChangeFocusMode(FocusMode mode)
    {
        // Auto becomes mode value 2, and every other mode, including Manual, becomes 1; the toggle
        // is always passed as Off.
        _sensor.Instrument.SetMode((FocusMode2)(mode == FocusMode.Auto ? 2u : 1u), _camera.CameraInfo, SxSeriesInstrument.ToggleState.Off);
    }

    public override void FocusToDistance(double distance)
    {
        _sensor.CheckConnected();
        if (CurrentFocusState == FocusState.Focusing)
            throw new SensorBusyException("Camera is already focusing");

        // Unlike the checks in SetFocus, this one runs outside the try and before the state is
        // set. A negative distance is therefore thrown directly, without logging and without
        // touching CurrentFocusState. Zero is allowed.
        if (distance < 0.0)
        {
            throw new ArgumentOutOfRangeException("distance", $"Value ({distance}) must not be smaller than 0.");
        }

        CurrentFocusState = FocusState.Focusing;

        try
        {
            _sensor.Instrument.SetFocusDistance(distance, _camera.CameraInfo);
        }
        catch (Exception ex)
        {
            _sensor.LogAndThrowException(Logger.GetMethodName(), ex);
        }
        finally
        {
            CurrentFocusState = FocusState.FocusFinished;
        }
    }

    public override double GetCurrentFocusDistance()
    {
        _sensor.CheckConnected();
        try
        {
            _sensor.Instrument.GetDistance(out var distance);

            return distance;
        }
        catch (Exception ex)
        {
            _sensor.LogAndThrowException(Logger.GetMethodName(), ex);
        }

        // Reached only if LogAndThrowException returns instead of throwing.
        return double.NaN;
    }

    public override IEnumerable<CaptureParameterType> ListSupportedCaptureParameterTypes()
    {
        return Enumerable.Empty<CaptureParameterType>();
    }

    public override bool IsSupported(CaptureParameterType captureParameterType)
    {
        return ListSupportedCaptureParameterTypes().Contains(captureParameterType);
    }

    public override ICaptureParameter CreateCaptureParameter(CaptureParameterType type)
    {
        // With the empty list above, every type fails this check, so the method throws for any
        // argument.
        if (!IsSupported(type))
        {
            throw new ArgumentException("Unsupported capture parameter type.", "type");
        }

        return null;
    }

    /// <summary>
    /// Lets other driver code set the focus state directly, outside the Focusing/FocusFinished
    /// pairs kept by the move methods.
    /// </summary>
    public void SetFocusState(FocusState focusState)
    {
        CurrentFocusState = focusState;
    }
}
