using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Antenna
{
   /// <summary>
   /// This fills the box left open in IAntenna API intentionally.
   /// </summary>
   public class AntennaInternal : IAntennaInternal
   {
      /// <summary>
      /// Stays null when one of the two shorter constructors is used, so
      /// ListSupportedMeasurementMethods then returns null rather than an empty sequence.
      /// </summary>
      private readonly IEnumerable<MeasurementMethod> _measurementMethods;

      /// <summary>
      /// SerialNumber stays null and HeightConfiguration keeps its default value with this
      /// constructor.
      /// </summary>
      public AntennaInternal( int id, double trueAntennaHeight )
      {
         ID = id;
         TrueAntennaHeight = trueAntennaHeight;
      }
      public AntennaInternal( int id, string serial, double trueAntennaHeight )
      {
         ID = id;
         SerialNumber = serial;
         TrueAntennaHeight = trueAntennaHeight;
      }
      public AntennaInternal( int id, string serial, AntennaHeightConfiguration antennaHeight, IEnumerable<MeasurementMethod> measurementMethods, double trueAntennaHeight )
      {
         ID = id;
         SerialNumber = serial;
         HeightConfiguration = antennaHeight;
         // The caller's sequence is stored as given, so later changes to it, or a lazy query
         // behind it, show up in every listing.
         _measurementMethods = measurementMethods;
         TrueAntennaHeight = trueAntennaHeight;
      }

      #region IAntennaInternal

      /// <summary>
      /// GNSS antennas are external by definition
      /// </summary>
      public AntennaType Type
      {
         get
         {
            return AntennaType.External;
         }
      }

      /// <summary>
      /// Gets the true antenna height.
      /// </summary>
      /// <value>
      /// The true antenna height.
      /// </value>
      public double TrueAntennaHeight { get; }

      /// <summary>
      /// Height configuration based on which antenna height is calculated.
      /// </summary>
      public virtual AntennaHeightConfiguration HeightConfiguration { get; set; }


      /// <summary>
      /// The unique ID for the type of antenna
      /// </summary>
      public int ID
      {
         get; private set;
      }

      /// <summary>
      /// Serial number of the antenna
      /// </summary>
      public string SerialNumber
      {
         get; private set;
      }

      /// <summary>
      /// Returns all supported measurement methods
      /// </summary>
      /// <returns></returns>
      public virtual IEnumerable<MeasurementMethod> ListSupportedMeasurementMethods()
      {
         // Derived classes that override this must decide for themselves what to return when no
         // methods were passed in.
         return _measurementMethods;
      }

      #endregion
   }
}
