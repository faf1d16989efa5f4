/*
 * Base class for a camera focus feature. Derived classes supply the device-specific focus
 * operations. This class stores the current focus state and mode, raises an event when the state
 * is assigned, and wraps the synchronous focus calls in Begin/End asynchronous pairs through
 * AsyncHelper. Setting FocusMode calls the derived ChangeFocusMode only when the mode differs, and
 * records the new mode afterwards. The End method of each operation returns that operation's
 * result.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Focus;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Focus
{
    public abstract class CameraFeatureFocusBase : ICameraFeatureFocus
    {
        private FocusState _currentState;
        private FocusMode _focusMode;

        public event EventHandler<FocusStateChangedEventArgs> FocusStateChanged;
        public event EventHandler<FocusChangedEventArgs> FocusChanged;
        public event EventHandler<FocusModeChangedEventArgs> FocusModeChanged;
        
        public abstract IEnumerable<FocusMode> ListSupportedFocusModes();
        public abstract void SetFocus(int stepperPosition);
        public abstract int GetFocus();
        protected abstract void ChangeFocusMode(FocusMode mode);
        public abstract void FocusToDistance(double distance);
        public abstract double GetCurrentFocusDistance();
        public abstract bool IsSupported(CaptureParameterType captureParameterType);
        public abstract ICaptureParameter CreateCaptureParameter(CaptureParameterType type);
        public abstract IEnumerable<CaptureParameterType> ListSupportedCaptureParameterTypes();

        public virtual FocusState CurrentFocusState
        {
            get
            {
                return _currentState;
            }
            // FocusStateChanged is raised on every assignment, even when the new value equals the
            // current one. Handlers receive the value that is already stored.
            protected set
            {
                _currentState = value;

                if (FocusStateChanged != null)
                {
                    FocusStateChanged(this, new FocusStateChangedEventArgs(_currentState));
                }
            }
        }

        public FocusMode FocusMode
        {
            get
            {
                return _focusMode;
            }
            set
            {
                // ChangeFocusMode runs before the field is updated, so if it throws, the stored
                // mode stays unchanged. Assigning the current mode calls nothing, and that
                // includes the enum's default value before any assignment.
                if (_focusMode != value)
                {
                    ChangeFocusMode(value);
                    _focusMode = value;
                }
            }
        }

        /// <summary>
        /// Enumerates ListSupportedFocusModes again on each call instead of caching the list.
        /// </summary>
        public bool IsSupported(FocusMode focusMode)
        {
            return ListSupportedFocusModes().Contains(focusMode);
        }

        /// <summary>
        /// Only derived classes set the stepper bounds; SetFocus positions are not checked against
        /// them here.
        /// </summary>
        public int MinimalStepperPosition { get; protected set; }
        public int MaximalStepperPosition { get; protected set; }
        #region AsyncOperations

        /// <summary>
        /// Passes SetFocus as a delegate together with its argument; EndSetFocus completes the
        /// call.
        /// </summary>
        public IAsyncResult BeginSetFocus(int stepperPosition, AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(this.SetFocus, stepperPosition, callback, state);
        }

        /// <summary>
        /// Overloads without a state argument pass null as the state.
        /// </summary>
        public IAsyncResult BeginSetFocus(int stepperPosition, AsyncCallback callback)
        {
            return BeginSetFocus(stepperPosition, callback, null);
        }

        public void EndSetFocus(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public IAsyncResult BeginGetFocus(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(this.GetFocus, callback, state);
        }

        public IAsyncResult BeginGetFocus(AsyncCallback callback)
        {
            return BeginGetFocus(callback, null);
        }

        /// <summary>
        /// Returns the stepper position that GetFocus produced for the matching BeginGetFocus call.
        /// </summary>
        public int EndGetFocus(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<int>(asyncResult);
        }

        /// <summary>
        /// Unlike the other Begin/End pairs, the distance pair is virtual, so a derived class can
        /// override the asynchronous path of this operation.
        /// </summary>
        public virtual IAsyncResult BeginFocusToDistance(double distance, AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(this.FocusToDistance, distance, callback, state);
        }

        public virtual IAsyncResult BeginFocusToDistance(double distance, AsyncCallback callback)
        {
            return BeginFocusToDistance(distance, callback, null);
        }

        public virtual void EndFocusToDistance(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
        
        public IAsyncResult BeginGetCurrentFocusDistance(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(this.GetCurrentFocusDistance, callback, state);
        }

        public IAsyncResult BeginGetCurrentFocusDistance(AsyncCallback callback)
        {
            return BeginGetCurrentFocusDistance(callback, null);
        }

        public double EndGetCurrentFocusDistance(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<double>(asyncResult);
        }
        #endregion

        #region ICameraFeature members

        /// <summary>
        /// A fixed value that identifies this feature as focus.
        /// </summary>
        public CameraFeatureType FeatureType
        {
            get { return CameraFeatureType.Focus; }
        }
        #endregion

    }
}
