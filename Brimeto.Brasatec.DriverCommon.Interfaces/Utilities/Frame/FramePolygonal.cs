using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Utilities.Types;


namespace Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame
{
	/// <summary>
	/// Polygonal frame.
	/// </summary>
    public class FramePolygonal : FramePolygonalBase
    {
		/// <summary>
		/// <inheritdoc cref="FramePolygonal"/>
		/// </summary>
		/// <param name="verticalLimitMin">Minimum vertical limit radians relative to Z axis clockwise, bigger than 0 and smaller than verticalLimitMax.</param>
		/// <param name="verticalLimitMax">Maximum vertical limit radians relative to Z axis clockwise, bigger than verticalLimitMin and smaller than Pi.</param>
		public FramePolygonal(double verticalLimitMin, double verticalLimitMax)
			: base(verticalLimitMin, verticalLimitMax)
		{ }

		/// <summary>
		/// <see cref="FrameType.Polygonal"/>
		/// </summary>
		override public FrameType FrameType { get { return FrameType.Polygonal; } }
    }
}
