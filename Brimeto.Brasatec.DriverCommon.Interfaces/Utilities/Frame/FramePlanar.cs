using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame
{
	/// <summary>
	/// Planar frame.
	/// </summary>
    public class FramePlanar : FramePolygonalBase, IFramePlanar
    {
		/// <summary>
		/// <inheritdoc cref="FramePlanar"/>
		/// </summary>
		/// <param name="verticalLimitMin">Minimum vertical limit radians relative to Z axis clockwise, bigger than 0 and smaller than verticalLimitMax.</param>
		/// <param name="verticalLimitMax">Maximum vertical limit radians relative to Z axis clockwise, bigger than verticalLimitMin and smaller than Pi.</param>
		public FramePlanar(double verticalLimitMin, double verticalLimitMax)
			: base(verticalLimitMin, verticalLimitMax)
		{ }

		/// <summary>
		/// <see cref="FrameType.Planar"/>
		/// </summary>
		override public FrameType FrameType { get { return FrameType.Planar; } }
	}
}
