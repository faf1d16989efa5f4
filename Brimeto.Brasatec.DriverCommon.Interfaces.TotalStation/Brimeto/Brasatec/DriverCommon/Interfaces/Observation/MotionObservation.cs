using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Observation
{
   /// <summary>
   /// Motion observation
   /// </summary>
   public class MotionObservation : IMotionObservation
   {
      private readonly double _orientation;
      private readonly double _x;
      private readonly double _y;
      private readonly double _z;
      private readonly double _confidence;

      /// <summary>
      /// Values are stored exactly as given, with no range or NaN check on confidence or
      /// orientation. All fields are readonly, so an instance never changes after it is built.
      /// </summary>
      public MotionObservation(double orientation, double x, double y, double z, double confidence)
      {
         _orientation = orientation;
         _x = x;
         _y = y;
         _z = z;
         _confidence = confidence;
      }

      /// <summary>
      /// Gets the orientation.
      /// </summary>
      public double Orientation => _orientation;

      /// <summary>
      /// Gets the X coordinate.
      /// </summary>
      public double X => _x;

      /// <summary>
      /// Gets the Y coordinate.
      /// </summary>
      public double Y => _y;

      /// <summary>
      /// Gets the Z coordinate.
      ///  </summary>
      public double Z => _z;

      /// <summary>
      /// Gets the confidence.
      /// </summary>
      public double Confidence => _confidence;
   }
}
