/*
 * Base for a calibration step that moves through the states Preparing and WaitingToConfirm, then
 * either Running and Finished, or Cancelled. Run blocks its caller and polls until another thread
 * calls Confirm or Cancel, then calls the subclass's RunAction. Subclasses supply Prepare and
 * RunAction and can report progress through OnProgress. Every state change and progress report is
 * raised through StateChanged, and Cancel also calls an optional action set by SetCancelAction
 * while the step is preparing or running.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Calibration
{
    public abstract class CalibrationStep : ICalibrationStep
    {
        private bool _cancel;
        private bool _confirmed;
        private Action _cancelAction;
        private EventHandler<CalibrationStateChangedEventArgs> _stateChanged;

        private CalibrationState _state;
        private CalibrationStepType _type;

        protected CalibrationStep(CalibrationStepType type)
        {
            // A no-op default lets Cancel call the action without a null check.
            _cancelAction = () => { };
            Type = type;
            Reset();
        }

        /// <summary>
        /// Clears both flags so the step can be run again and raises StateChanged with NotStarted;
        /// from the constructor no handler is attached yet, so nothing is raised.
        /// </summary>
        public void Reset()
        {
            _confirmed = false;
            _cancel = false;
            SetState(CalibrationState.NotStarted);
        }

        public virtual void Confirm()
        {
            _confirmed = true;
        }

        public virtual void Cancel()
        {
            // The action runs only in these states, while work may be in progress; in any other
            // state only the flag is set, which Run or OnProgress then picks up.
            if (State == CalibrationState.Running || State == CalibrationState.Preparing)
            {
                _cancelAction();
            }
            _cancel = true;
        }

        public void SetCancelAction(Action cancelAction)
        {
            _cancelAction = cancelAction;
        }

        public CalibrationState Run(IEnumerable<ICalibrationParameter> parameters)
        {
            SetState(CalibrationState.Preparing);

            // An array argument is used as it is; any other sequence is turned into an array once,
            // so Prepare and RunAction see the same items.
            var array = parameters as ICalibrationParameter[];
            if (array == null) array = parameters.ToArray();
            var calibrationParameters = array;

            Prepare(calibrationParameters);

            SetState(CalibrationState.WaitingToConfirm);
            // Blocks the calling thread and checks every 50 ms until Confirm or Cancel is called
            // from elsewhere.
            while(!_confirmed && !_cancel)
            {
                Thread.Sleep(50);
            }
            if (_cancel) SetState(CalibrationState.Cancelled);
            // Without confirmation the run stops here and returns the current state, which is
            // Cancelled after a cancel.
            if (!_confirmed) return State;

            SetState(CalibrationState.Running);

            try
            {
                RunAction(calibrationParameters);
            }
            catch(Exception)
            {
                // A failure after a cancel request reports Cancelled; otherwise the step goes back
                // to NotStarted, and then the exception propagates.
                SetState(_cancel ? CalibrationState.Cancelled : CalibrationState.NotStarted);
                throw;
            }
            SetState(CalibrationState.Finished);
            return State;
        }

        protected abstract void RunAction(IEnumerable<ICalibrationParameter> parameters);

        protected abstract void Prepare(IEnumerable<ICalibrationParameter> parameters);

        /// <summary>
        /// Meant to be called from RunAction; returns false once Cancel has been called, so the
        /// action can stop early.
        /// </summary>
        public bool OnProgress(int progress)
        {
            if (State != CalibrationState.Running)
                throw new InvalidOperationException("Progress only allowed in running state.");
            _stateChanged?.Invoke(this, new CalibrationStateChangedEventArgs(State, progress));
            return _cancel == false;
        }

        private void SetState(CalibrationState state)
        {
            // Finished and Cancelled report 100 and every other state reports 0; for example,
            // SetState(Running) raises progress 0.
            int progress = 0;
            switch (state)
            {
                case CalibrationState.Finished:
                case CalibrationState.Cancelled:
                    progress = 100;
                    break;
            }
            State = state;
            _stateChanged?.Invoke(this, new CalibrationStateChangedEventArgs(state, progress));
        }

        public void InjectState(CalibrationState state)
        {
            SetState(state);
        }

        public virtual event EventHandler<CalibrationStateChangedEventArgs> StateChanged
        {
            add
            {
                // Lock-free subscribe: combines the new handler with the current delegate and
                // retries if another thread replaced _stateChanged between the read and the
                // CompareExchange.
                EventHandler<CalibrationStateChangedEventArgs> handler;
                EventHandler<CalibrationStateChangedEventArgs> currentHandler = _stateChanged;
                do
                {
                    handler = currentHandler;
                    currentHandler = System.Threading.Interlocked.CompareExchange(ref _stateChanged, (EventHandler<CalibrationStateChangedEventArgs>) System.Delegate.Combine(handler, value), handler);
                }
                while ((object) currentHandler != (object) handler);
            }

            remove
            {
                EventHandler<CalibrationStateChangedEventArgs> handler;
                EventHandler<CalibrationStateChangedEventArgs> currentHandler = _stateChanged;
                do
                {
                    handler = currentHandler;
                    currentHandler = System.Threading.Interlocked.CompareExchange(ref _stateChanged, (EventHandler<CalibrationStateChangedEventArgs>) System.Delegate.Remove(handler, value),  handler);
                }
                while ((object) currentHandler != (object) handler);
            }
        }

        public virtual CalibrationState State
        {
            get { return _state; }
            private set { _state = value; }
        }

        public CalibrationStepType Type
        {
            get { return _type; }
            private set { _type = value; }
        }
    }
}
