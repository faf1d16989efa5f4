/*
 * Base for a display driver. Derived classes supply the lists of supported element and button
 * types, element creation, drawing, clearing and illumination control. This class adds the support
 * queries, typed element creation and Begin/End wrappers over AsyncHelper, and it routes button
 * events. Button events raised through the Fire methods go to one current listener. That listener
 * starts as the one given to the constructor and can be replaced by SetButtonListener, while
 * DefaultButtonListener keeps the first one so it stays reachable after a replacement.
 */
using Brimeto.Brasatec.Interfaces.Display;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Display
{
    /// <summary>
    /// Abstract base class for an brasatec display interface.
    /// </summary>
    public abstract class BrasatecDisplayBase : IBrasatecDisplayBeta
    {
        /// <summary>
        /// Receives every Fire call. SetButtonListener rejects null, but the constructor assigns
        /// the passed listener as it is.
        /// </summary>
        private IButtonListener _buttonListener;

        /// <summary>
        /// The Button Listener which has been passed with the constructor.
        /// </summary>
        protected BrasatecDisplayBase(IButtonListener defaultListener)
        {
            DefaultButtonListener = defaultListener;
            // Routes to the default listener from the start, so button events have a receiver
            // before any call to SetButtonListener.
            _buttonListener = DefaultButtonListener;
        }
        /// <inheritdoc />
        public InterfaceType InterfaceType
        {
            get
            {
                return InterfaceType.Display;
            }
        }
        /// <inheritdoc />
        public IButtonListener DefaultButtonListener { get; private set; }
        /// <inheritdoc />
        public abstract IEnumerable<DisplayElementType> ListSupportedElementTypes();
        /// <inheritdoc />
        public virtual bool IsSupported(DisplayElementType type)
        {
            // Asks the derived list again on every call, so the answer follows what that list
            // yields at that moment; if it yields Text and Bitmap, then IsSupported(Bitmap) is
            // true.
            return ListSupportedElementTypes().Contains(type);
        }
        /// <inheritdoc/>
        public virtual bool IsSupported(ButtonType type)
        {
            return ListSupportedButtonTypes().Contains(type);
        }
        /// <inheritdoc />
        public abstract IEnumerable<ButtonType> ListSupportedButtonTypes();

        /// <inheritdoc />
        public virtual TDisplayElement CreateDisplayElement<TDisplayElement>(DisplayElementType<TDisplayElement> type)
            where TDisplayElement : IDisplayElement
        {
            // Delegates to the untyped factory and casts the result; an element whose runtime type
            // is not TDisplayElement raises InvalidCastException here.
            return (TDisplayElement)CreateDisplayElement(type);
        }
        /// <inheritdoc />
        public abstract IDisplayElement CreateDisplayElement(DisplayElementType type);

        /// <inheritdoc />
        public virtual IAsyncResult BeginUpdateDisplay(IEnumerable<IDisplayElement> displayElements,
            AsyncCallback callback, object state)
        {
            // The single type argument carries the element collection through to UpdateDisplay
            // when AsyncHelper invokes it.
            return AsyncHelper.BeginMethod<IEnumerable<IDisplayElement>>(UpdateDisplay, displayElements, callback, state);
        }
        /// <inheritdoc />
        public virtual IAsyncResult BeginUpdateDisplay(IEnumerable<IDisplayElement> displayElements,
            AsyncCallback callback)
        {
            return BeginUpdateDisplay(displayElements, callback, null);
        }
        /// <inheritdoc />
        public abstract void UpdateDisplay(IEnumerable<IDisplayElement> displayElements);
        /// <inheritdoc />
        public virtual void EndUpdateDisplay(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
        /// <inheritdoc />
        public virtual IAsyncResult BeginClearDisplay(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(ClearDisplay, callback, state);
        }
        /// <inheritdoc />
        public virtual IAsyncResult BeginClearDisplay(AsyncCallback callback)
        {
            return BeginClearDisplay(callback, null);
        }
        /// <inheritdoc />
        public abstract void ClearDisplay();
        /// <inheritdoc />
        public virtual void EndClearDisplay(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
        /// <summary>
        /// Fires a <see cref="ButtonDown"/> event with the given <paramref name="type"/>.
        /// </summary>
        public virtual void FireButtonPressed(ButtonType type)
        {
            // Calls the current listener directly, so its handler runs before this method returns.
            _buttonListener.OnButtonDown(type);
        }
        /// <summary>
        /// Fires a <see cref="ButtonLongPressed"/> event with the given <paramref name="type"/>.
        /// </summary>
        public virtual void FireButtonLongPressed(ButtonType type)
        {
            _buttonListener.OnButtonLongPressed(type);
        }
        /// <summary>
        /// Fires a <see cref="ButtonUp"/> event with the given <paramref name="type"/>.
        /// </summary>
        public virtual void FireButtonUp(ButtonType type)
        {
            _buttonListener.OnButtonUp(type);
        }
        /// <inheritdoc />
        public virtual void SetButtonListener(IButtonListener listener)
        {
            // Null is rejected so that the Fire methods always find a listener to call after this
            // setter has been used.
            if (listener == null)
            {
                throw new ArgumentNullException("buttonListener");
            }
            _buttonListener = listener;
        }
        /// <inheritdoc />
        public virtual IAsyncResult BeginGetIllumination(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(GetIllumination, callback, state);
        }
        /// <inheritdoc />
        public virtual IAsyncResult BeginGetIllumination(AsyncCallback callback)
        {
            return BeginGetIllumination(callback, null);
        }
        /// <inheritdoc />
        public virtual bool EndGetIllumination(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<bool>(asyncResult);
        }
        /// <inheritdoc />
        public virtual IAsyncResult BeginSetIllumination(bool on, AsyncCallback callback, object state)
        {
            // The on flag is passed through as SetIllumination's only argument.
            return AsyncHelper.BeginMethod<bool>(SetIllumination, on, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginSetIllumination(bool on, AsyncCallback callback)
        {
            return BeginSetIllumination(on, callback, null);
        }
        /// <inheritdoc />
        public virtual void EndSetIllumination(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
        /// <inheritdoc />
        public abstract bool GetIllumination();
        /// <inheritdoc />
        public abstract void SetIllumination(bool on);
    }
}
