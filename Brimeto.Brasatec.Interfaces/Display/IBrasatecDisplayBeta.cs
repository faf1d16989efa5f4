using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Display
{
    public interface IBrasatecDisplayBeta : IBrasatecInterface
    {
        IButtonListener DefaultButtonListener { get; }


        IAsyncResult BeginClearDisplay(AsyncCallback callback);

        IAsyncResult BeginClearDisplay(AsyncCallback callback, object state);

        IAsyncResult BeginGetIllumination(AsyncCallback callback);

        IAsyncResult BeginGetIllumination(AsyncCallback callback, object state);

        IAsyncResult BeginSetIllumination(bool on, AsyncCallback callback);

        IAsyncResult BeginSetIllumination(bool on, AsyncCallback callback, object state);

        IAsyncResult BeginUpdateDisplay(IEnumerable<IDisplayElement> displayElements, AsyncCallback callback);

        IAsyncResult BeginUpdateDisplay(IEnumerable<IDisplayElement> displayElements, AsyncCallback callback, object state);

        void ClearDisplay();

        IDisplayElement CreateDisplayElement(DisplayElementType type);

        TDisplayElement CreateDisplayElement<TDisplayElement>(DisplayElementType<TDisplayElement> type) where TDisplayElement : IDisplayElement;

        void EndClearDisplay(IAsyncResult asyncResult);

        bool EndGetIllumination(IAsyncResult asyncResult);

        void EndSetIllumination(IAsyncResult asyncResult);

        void EndUpdateDisplay(IAsyncResult asyncResult);

        void FireButtonLongPressed(ButtonType type);

        void FireButtonPressed(ButtonType type);

        void FireButtonUp(ButtonType type);

        bool GetIllumination();

        bool IsSupported(ButtonType type);

        bool IsSupported(DisplayElementType type);

        IEnumerable<ButtonType> ListSupportedButtonTypes();

        IEnumerable<DisplayElementType> ListSupportedElementTypes();

        void SetButtonListener(IButtonListener listener);

        void SetIllumination(bool on);

        void UpdateDisplay(IEnumerable<IDisplayElement> displayElements);
    }
}
