using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Focus;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.Camera
{
    public interface ICameraFeatureFocus : Brimeto.Brasatec.Interfaces.Vision.Camera.ICameraFeature
    {
        FocusState CurrentFocusState { get; }

        FocusMode FocusMode { get; set; }

        int MaximalStepperPosition { get; }

        int MinimalStepperPosition { get; }

        IAsyncResult BeginFocusToDistance(double distance, AsyncCallback callback);

        IAsyncResult BeginFocusToDistance(double distance, AsyncCallback callback, object state);

        IAsyncResult BeginGetCurrentFocusDistance(AsyncCallback callback);

        IAsyncResult BeginGetCurrentFocusDistance(AsyncCallback callback, object state);

        IAsyncResult BeginGetFocus(AsyncCallback callback);

        IAsyncResult BeginGetFocus(AsyncCallback callback, object state);

        IAsyncResult BeginSetFocus(int stepperPosition, AsyncCallback callback);

        IAsyncResult BeginSetFocus(int stepperPosition, AsyncCallback callback, object state);

        void EndFocusToDistance(IAsyncResult asyncResult);

        double EndGetCurrentFocusDistance(IAsyncResult asyncResult);

        int EndGetFocus(IAsyncResult asyncResult);

        void EndSetFocus(IAsyncResult asyncResult);

        void FocusToDistance(double distance);

        double GetCurrentFocusDistance();

        int GetFocus();

        bool IsSupported(FocusMode focusMode);

        IEnumerable<FocusMode> ListSupportedFocusModes();

        void SetFocus(int stepperPosition);

        event EventHandler<FocusChangedEventArgs> FocusChanged;

        event EventHandler<FocusModeChangedEventArgs> FocusModeChanged;

        event EventHandler<FocusStateChangedEventArgs> FocusStateChanged;
    }
}
