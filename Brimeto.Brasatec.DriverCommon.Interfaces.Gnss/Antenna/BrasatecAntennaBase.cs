using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Antenna
{
   /// <summary>
   /// Base class for all antenna drivers
   /// </summary>
   public abstract class BrasatecAntennaBase : IBrasatecAntenna
   {
      #region IBrasatecAntenna

      /// <summary>
      /// Lists all supported antenna types, based on the antenna type specified justgets the type and driver initializes the right one 
      /// </summary>
      /// <returns></returns>
      public abstract IEnumerable<AntennaType> ListSupportedAntennaTypes();

      /// <summary>
      /// Gets a driver specific implementation of IAntennaInternal.
      /// </summary>
      /// <param name="type">The selected antenna type.</param>
      /// <returns></returns>
      public abstract IAntenna GetAntenna( AntennaType type );

      /// <summary>
      /// Sets the antenna.
      /// </summary>
      /// <param name="antenna">The antenna.</param>
      public abstract void SetAntenna( IAntenna antenna );

      /// <summary>
      /// Start the asynchronous operation to get an antenna.
      /// </summary>
      /// <param name="type">The AntennaType</param>
      /// <param name="asyncCallback">The method to be called when the asynchronous operation is complete.</param>
      /// <param name="state">A user-defined object that is passed to the <paramref name="asyncCallback"/> method</param>
      /// <returns>The Asynchronous result</returns>
      public virtual IAsyncResult BeginGetAntenna( AntennaType type, AsyncCallback asyncCallback, object state )
      {
         // GetAntenna is run through AsyncHelper; the result, or any exception it throws, is
         // collected by EndGetAntenna with the same IAsyncResult.
         return AsyncHelper.BeginMethod<AntennaType, IAntenna>( GetAntenna, type, asyncCallback, state );
      }

      /// <summary>
      /// Start the asynchronous operation to get an antenna.
      /// </summary>
      /// <param name="type">The AntennaType</param>
      /// <param name="asyncCallback">The method to be called when the asynchronous operation is complete.</param>
      /// <returns>The Asynchronous result</returns>
      public virtual IAsyncResult BeginGetAntenna( AntennaType type, AsyncCallback asyncCallback )
      {
         // Passes null as state, so the callback sees a null AsyncState.
         return BeginGetAntenna( type, asyncCallback, null );
      }

      /// <summary>
      /// End the asynchronous operation
      /// </summary>
      /// <param name="asyncResult">The Asynchronous result</param>
      /// <returns>The requested antenna</returns>
      public virtual IAntenna EndGetAntenna( IAsyncResult asyncResult )
      {
         return AsyncHelper.EndMethod<IAntenna>( asyncResult );
      }

      /// <summary>
      /// Start the asynchronous operation to set an antenna.
      /// </summary>
      /// <param name="antenna">The Antenna</param>
      /// <param name="asyncCallback">The method to be called when the asynchronous operation is complete.</param>
      /// <param name="state">A user-defined object that is passed to the <paramref name="asyncCallback"/> method</param>
      /// <returns>The Asynchronous result</returns>
      public virtual IAsyncResult BeginSetAntenna( IAntenna antenna, AsyncCallback asyncCallback, object state )
      {
         // SetAntenna runs through AsyncHelper; call EndSetAntenna with the returned IAsyncResult
         // to wait for it and pick up any exception it threw.
         return AsyncHelper.BeginMethod<IAntenna>( SetAntenna, antenna, asyncCallback, state );
      }

      /// <summary>
      /// Start the asynchronous operation to set an antenna.
      /// </summary>
      /// <param name="antenna">The Antenna</param>
      /// <param name="asyncCallback">The method to be called when the asynchronous operation is complete.</param>
      /// <returns>The Asynchronous result</returns>
      public virtual IAsyncResult BeginSetAntenna( IAntenna antenna, AsyncCallback asyncCallback )
      {
         // Passes null as state, so the callback sees a null AsyncState.
         return BeginSetAntenna( antenna, asyncCallback, null );
      }

      /// <summary>
      /// End the asynchronous operation
      /// </summary>
      /// <param name="asyncResult">The Asynchronous result</param>
      public virtual void EndSetAntenna( IAsyncResult asyncResult )
      {
         AsyncHelper.EndMethod( asyncResult );
      }

      /// <summary>
      /// Checks whether the specified antenna is supported.
      /// </summary>
      /// <param name="type">The antenna type.</param>
      /// <returns></returns>
      public virtual bool IsSupported( AntennaType type )
      {
         // Calls ListSupportedAntennaTypes on every check, so an override that builds its list
         // each time pays that cost per call.
         return ListSupportedAntennaTypes().Contains( type );
      }

      #endregion

      /// <summary>
      /// Gets the BRASATEC interface type
      /// </summary>
      public Brasatec.InterfaceType InterfaceType
      {
         get
         {
            // Fixed for every antenna driver; derived classes cannot override it because it is not
            // virtual.
            return InterfaceTypeGnss.Antenna;
         }
      }
      #region Brasatec Helper Methods

      /// <summary>
      /// Used for mapping meridian separations
      /// </summary>
      /// <param name="measurementMethod"></param>
      /// <returns></returns>
      public static char MapMeasurementMethod( MeasurementMethod measurementMethod )
      {
         // Each separation step of 10 mm maps to one digit, 00mm to '0' through 90mm to '9'. Every
         // value not listed, including any added to the enum later, becomes 'S'.
         switch( measurementMethod )
         {
            case MeasurementMethod.VertexUp:
               return 'V';
            case MeasurementMethod.MeridianSeparation00mm:
               return '0';
            case MeasurementMethod.MeridianSeparation10mm:
               return '1';
            case MeasurementMethod.MeridianSeparation20mm:
               return '2';
            case MeasurementMethod.MeridianSeparation30mm:
               return '3';
            case MeasurementMethod.MeridianSeparation40mm:
               return '4';
            case MeasurementMethod.MeridianSeparation50mm:
               return '5';
            case MeasurementMethod.MeridianSeparation60mm:
               return '6';
            case MeasurementMethod.MeridianSeparation70mm:
               return '7';
            case MeasurementMethod.MeridianSeparation80mm:
               return '8';
            case MeasurementMethod.MeridianSeparation90mm:
               return '9';
            default:
               return 'S';
         }
      }

      /// <summary>
      /// Used for parsing datastrings
      /// </summary>
      /// <param name="measurementMethod"></param>
      /// <returns></returns>
      public static MeasurementMethod MapMeasurementMethod( char measurementMethod )
      {
         switch( measurementMethod )
         {
            case '0':
               return MeasurementMethod.MeridianSeparation00mm;
            case '1':
               return MeasurementMethod.MeridianSeparation10mm;
            case '2':
               return MeasurementMethod.MeridianSeparation20mm;
            case '3':
               return MeasurementMethod.MeridianSeparation30mm;
            case '4':
               return MeasurementMethod.MeridianSeparation40mm;
            case '5':
               return MeasurementMethod.MeridianSeparation50mm;
            case '6':
               return MeasurementMethod.MeridianSeparation60mm;
            case '7':
               return MeasurementMethod.MeridianSeparation70mm;
            case '8':
               return MeasurementMethod.MeridianSeparation80mm;
            case '9':
               return MeasurementMethod.MeridianSeparation90mm;
            default:
               // Both 'S' and '0' parse to MeridianSeparation00mm, so parsing the 'S' written for
               // an unlisted method does not give back the original value.
               if( measurementMethod == 'V' )
                  return MeasurementMethod.VertexUp;
               if( measurementMethod == 'S' )
                  return MeasurementMethod.MeridianSeparation00mm;
               // Any unrecognised character, lowercase 'v' and 's' included, falls back to
               // VertexUp without raising an error.
               return MeasurementMethod.VertexUp;

         }

      }
      #endregion
   }
}
