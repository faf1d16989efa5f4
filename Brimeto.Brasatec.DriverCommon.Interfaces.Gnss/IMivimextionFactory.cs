using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss
{
   /// <summary>
   /// Latitude and longitude come back in radians, while Transform takes its inputs in decimal
   /// degrees. Convert before comparing the two.
   /// </summary>
   public struct MivimextionResult
   {
      /// <summary>
      /// Check this before using any other field. A default-constructed result has it false and
      /// every value zero.
      /// </summary>
      public bool success;  //!< The result of the mivimextion, true if the mivimextion was successful.
      public double destL;  //!< The latitude in the destination frame in radians.
      public double destG;  //!< The longitude in the destination frame in radians.
      public double destH;  //!< The ellipsoidal height in the destination frame in meters.
      public double sourceEpochUsed;   //!< The source epoch used.
      public double targetEpochUsed;   //!< The destination epoch used.
      public double velocityX; //!< the X velocity
      public double velocityY; //!< the y velocity
      public double velocityZ; //!< the z velocity
      /// <summary>
      /// Orthometric height is the ellipsoidal height minus this value. For example, destH 100.0
      /// with an undulation of 30.0 gives 70.0 m.
      /// </summary>
      public double geoidUndulation;  //!< Value of the geoid undulation in meters.
   }

   /// <summary>
   /// Interface for the MivimextionFactory includes APIs for NTAPI
   /// </summary>
   public interface IMivimextionFactory
   {
      #region RoverRTK
      /// <summary>
      /// Initialize Mivimextion parameters.
      /// </summary>
      /// <param name="latitude">Decimal degree latitude. Pass 100000.0 for not specified.</param>
      /// <param name="longitude">Decimal longitude. Pass 100000.0 for not specified.</param>
      /// <param name="sourceFrameID">The source reference frame's ID</param>
      /// <param name="sourceEpochMode">Epoch mode of source epoch.</param>
      /// <param name="userSourceEpoch">User input source epoch. Valid when sourceEpochMode == based on user input.</param>
      /// <param name="targetFrameID">The target reference frame's ID</param>
      /// <param name="targetEpochMode">Epoch mode of target epoch.</param>
      /// <param name="userTargetEpoch">User input target epoch. Valid when sourceEpochMode == based on user input.</param>
      /// <param name="tectonicPlate">The tectonic plate.</param>
      /// <returns>Mivimextion parameters.</returns>
      MivimextionParameters Initialize(double latitude, double longitude,
          int sourceFrameID, ReferenceFrameEpoch sourceEpochMode, double userSourceEpoch,
          int targetFrameID, ReferenceFrameEpoch targetEpochMode, double userTargetEpoch,
          TectonicPlate tectonicPlate);

      /// <summary>
      /// Transform latitude, longitude and geometric height into the destination frame.
      /// </summary>
      /// <param name="sourceFrameID">The source reference frame's ID</param>
      /// <param name="srcEpoch">Source epoch.</param>
      /// <param name="srcL">Source latitude in decimal degrees</param>
      /// <param name="srcG">Source longitude in decimal degrees</param>
      /// <param name="srcH">Source ellipsoidal height in decimal meters</param>
      /// <param name="gpsTime">GPS time in seconds.</param>
      /// <returns>Returns the mivimextion result.</returns>
      MivimextionResult Transform(int sourceFrameID, in double srcEpoch,
          in double srcL, in double srcG, in double srcH, long gpsTime);

      /// <summary>
      /// Validates if there is geoid grid file exists.
      /// </summary>
      /// <param name="value">The geoid grid file name.</param>
      /// <exception cref="ArgumentException">If there is no file geoid file exists whose name is provided.</exception>
      void ValidateGeoidFileExists(String value);

      /// <summary>
      /// Validates if the geoid file extension is of format TERN8.
      /// </summary>
      /// <param name="value">The geoid grid file name.</param>
      /// <exception cref="ArgumentException">If file extension is not of TERN8 format.</exception>
      void ValidateGeoidFileExtension(String value);

      /// <summary>
      /// Get the reference epoch by the reference frame ID.
      /// </summary>
      /// <param name="referenceFrameID">Reference frame ID, starting by 0.</param>
      /// <returns>Reference epoch.</returns>
      double GetReferenceEpoch(int referenceFrameID);

      /// <summary>
      /// Gets the global EPSG ID of a reference frame.
      /// </summary>
      /// <param name="referenceFrameID">Reference frame ID, starting by 0.</param>
      /// <returns>Global EPSG ID in case the given reference frame has an EPSG ID; -1 otherwise.</returns>
      int GetGlobalEpsgId(int referenceFrameID);

      /// <summary>
      /// By analogy with the neighbouring lookups, -1 may mean no match, but the shown code does
      /// not confirm this.
      /// </summary>
      int GetReferenceFrameIDFromGlobalEpsgId(int epsgId);

      /// <summary>
      /// Gets the reference frame ID from EPSG ISOCode
      /// </summary>
      /// <param name="isoId"> EPSG ISOCode</param>
      /// <returns>Reference frame ID in case the given EPSGCode is found; -1 otherwise.</returns>
      int GetReferenceFrameIDFromISOId(int isoId);

      /// <summary>
      /// Gets the reference frame name.
      /// </summary>
      /// <param name="referenceFrameId">Reference frame ID, starting by 0.</param>
      /// <returns>Name of the reference frame</returns>
      string GetReferenceName(int referenceFrameId);

      /// <summary>
      /// Gets the tectonic plates.
      /// </summary>
      /// <param name="latitude">The latitude.</param>
      /// <param name="longitude">The longitude.</param>
      /// <param name="height">The ellipsoidal height.</param>
      /// <returns>The neighbor tectonic plates</returns>
      IEnumerable<TectonicPlate> GetTectonicPlateNeighbours(in double latitude, in double longitude, in double height);
      #endregion RoverRTK

      #region NTAPI
      /// <summary>
      /// Initialize the geoid undulation transformer.
      /// </summary>
      /// <param name="geoidGridFileFullPath">The geoid grid file full path.</param>
      bool InitializeGeoidTransformer(String geoidGridFileFullPath);

      /// <summary>
      /// Determines whether the current geoid model is WGS84 based geoid model.
      /// </summary>
      /// <returns>
      ///   <c>True</c> if the current geoid model is WGS84 based geoid model.; Otherwise, <c>false</c>.
      /// </returns>
      bool IsGeoidModelWGS84Based();

      /// <summary>
      /// Gets the name of the geoid model.
      /// </summary>
      /// <returns></returns>
      String GetGeoidModelName();

      /// <summary>
      /// Gets ISOId for super node
      /// </summary>
      /// <param name="systemId"></param>
      /// <returns></returns>
      int GetISOId(int systemId);
      #endregion NTAPI

   }
}

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
   /// <summary>
   /// The type of correction received on a mobile device. These are grouped into defined types 
   /// that affect how Roving configurations should apply
   /// </summary>
   public enum CorrectionUserType : Int32
   {
      /// <summary>
      /// InActive is explicitly 0, so a default-valued field reads as no correction. The others
      /// number on from it, and inserting a value shifts them.
      /// </summary>
      InActive = 0,  //!< No correction is received
      NTRIP,      //!< Correction is received from NTRIP
      DirectIP,   //!< Correction is received from DirectIP
      Unknown     //!< Correction is received from unknown sources such as BIL or serial port
   }
}
