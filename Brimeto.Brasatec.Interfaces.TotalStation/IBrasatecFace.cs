using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public interface IBrasatecFace : IBrasatecInterface
    {
        IAsyncResult BeginChangeFace(AsyncCallback callback);

        IAsyncResult BeginChangeFace(AsyncCallback callback, object state);

        IAsyncResult BeginGetFace(AsyncCallback callback);

        IAsyncResult BeginGetFace(AsyncCallback callback, object state);

        void ChangeFace();

        void EndChangeFace(IAsyncResult asyncResult);

        InstrumentFace EndGetFace(IAsyncResult asyncResult);

        InstrumentFace GetFace();

        bool IsSupported(InstrumentFace face);

        IEnumerable<InstrumentFace> ListSupportedInstrumentFaces();
    }
}
