using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
   /// <summary>
   /// Base (abstract) class for Face implementations
   /// </summary>
   public abstract class BrasatecFaceBase : IBrasatecFace
   {
      /// <summary>
      /// Provides a list of supported <see cref="InstrumentFace">instrument faces.</see>
      /// </summary>
      /// <returns>
      /// The list of <see cref="InstrumentFace">instrument faces</see>
      /// </returns>
      public abstract IEnumerable<InstrumentFace> ListSupportedInstrumentFaces();
      public abstract InstrumentFace GetFace();
      public abstract void ChangeFace();
      public virtual IAsyncResult BeginChangeFace(AsyncCallback callback, object state)
      {
         // ChangeFace is bound as a delegate, so the subclass override performs the face change.
         // Finish the call with EndChangeFace.
         return AsyncHelper.BeginMethod(ChangeFace, callback, state);
      }

      public virtual IAsyncResult BeginChangeFace(AsyncCallback callback)
      {
         return BeginChangeFace(callback, null);
      }

      public virtual void EndChangeFace(IAsyncResult asyncResult)
      {
         AsyncHelper.EndMethod(asyncResult);
      }

      /// <summary>
      /// Checks to see if a particular instrument face is supported
      /// </summary>
      /// <param name="face">The face in question</param>
      /// <returns><c>True</c> if the face is supported - otherwise <c>False</c></returns>
      public virtual bool IsSupported(InstrumentFace face)
      {
         // This queries the subclass list on every call. A null list makes Contains throw.
         return ListSupportedInstrumentFaces().Contains(face);
      }

      public virtual IAsyncResult BeginGetFace(AsyncCallback callback, object state)
      {
         return AsyncHelper.BeginMethod<InstrumentFace>(GetFace, callback, state);
      }

      public virtual IAsyncResult BeginGetFace(AsyncCallback callback)
      {
         return BeginGetFace(callback, null);
      }

      public virtual InstrumentFace EndGetFace(IAsyncResult asyncResult)
      {
         // The InstrumentFace type argument must match the one used in BeginGetFace.
         return AsyncHelper.EndMethod<InstrumentFace>(asyncResult);
      }

      /// <summary>
      /// This is not virtual, so every face implementation reports InterfaceTypeTotalStation.Face.
      /// </summary>
      public InterfaceType InterfaceType
      {
         get { return InterfaceTypeTotalStation.Face; }
      }
   }
}
