/*
 * Supplies the interface type tag and asynchronous Begin/End wrappers around two abstract members
 * that subclasses implement to set and read a horizontal angle offset. Each Begin method hands the
 * matching synchronous method to AsyncHelper. The matching End method takes the returned
 * IAsyncResult to finish the call and, for the getter, return the offset. Overloads without a
 * state argument pass null.
 */
using System;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
   /// <summary>
   /// Horizontal angle adjustment interface
   /// </summary>
   public abstract class BrasatecHorizontalAngleAdjustmentBase : IBrasatecHorizontalAngleAdjustment
   {
      public InterfaceType InterfaceType
      {
         get { return InterfaceTypeTotalStation.HorizontalAngleAdjustment; }
      }

      public abstract void SetHorizontalAngleOffset(double horizontalAngleOffset);
      public abstract double GetHorizontalAngleOffset();

      public virtual IAsyncResult BeginSetHorizontalAngleOffset(double horizontalAngleOffset, AsyncCallback callback, object state)
      {
         // Here the type argument double is the type of the offset passed to
         // SetHorizontalAngleOffset.
         return AsyncHelper.BeginMethod<double>(SetHorizontalAngleOffset, horizontalAngleOffset, callback, state);
      }

      public virtual IAsyncResult BeginSetHorizontalAngleOffset(double horizontalAngleOffset, AsyncCallback callback)
      {
         return BeginSetHorizontalAngleOffset(horizontalAngleOffset, callback, null);
      }

      public virtual void EndSetHorizontalAngleOffset(IAsyncResult asyncResult)
      {
         AsyncHelper.EndMethod(asyncResult);
      }

      public virtual IAsyncResult BeginGetHorizontalAngleOffset(AsyncCallback callback, object state)
      {
         // Here double is the result type that GetHorizontalAngleOffset returns, not an argument
         // type.
         return AsyncHelper.BeginMethod<double>(GetHorizontalAngleOffset, callback, state);
      }

      public virtual IAsyncResult BeginGetHorizontalAngleOffset(AsyncCallback callback)
      {
         return BeginGetHorizontalAngleOffset(callback, null);
      }

      /// <summary>
      /// Pass the IAsyncResult returned by BeginGetHorizontalAngleOffset to get the offset back as
      /// a double.
      /// </summary>
      public virtual double EndGetHorizontalAngleOffset(IAsyncResult asyncResult)
      {
         return AsyncHelper.EndMethod<double>(asyncResult);
      }
   }
}
