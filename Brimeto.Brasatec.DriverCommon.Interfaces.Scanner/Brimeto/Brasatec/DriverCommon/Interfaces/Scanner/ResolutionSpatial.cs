/*
 * Spatial resolution as a single interval in meters, bounded by a minimum and a maximum fixed at
 * construction. Both constructors are protected, so instances come only from derived classes. The
 * interval setter rejects values outside the bounds. Equality looks only at the intervals.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Scanner
{
	using System;
	using Brimeto.Brasatec.Interfaces.Scanner;

	public class ResolutionSpatial : IResolutionSpatial, IScanResolution, IEquatable<IScanResolution>
	{
		private readonly double _resolutionMin;

		private readonly double _resolutionMax;

		/// <summary>
		/// No constructor sets this, so it reads 0 until IntervalInMeter is assigned, even when 0
		/// is below ResolutionMin.
		/// </summary>
		private double _resolution;

		protected ResolutionSpatial(double resolutionMin, double resolutionMax)
		{
			this._resolutionMin = resolutionMin;
			this._resolutionMax = resolutionMax;
		}

		/// <summary>
		/// Both bounds stay at 0 here, so the base setter accepts only an interval of exactly 0
		/// unless a subclass overrides ResolutionMin or ResolutionMax.
		/// </summary>
		protected ResolutionSpatial()
		{
		}

		public ResolutionType ResolutionType
		{
			get {
				return ResolutionType.resolutionSpatial;
			}
		}

		public virtual double IntervalInMeter
		{
			get {
				return this._resolution;
			}
			set {
				// The checks read the virtual bound properties rather than the fields, so
				// overrides change what is accepted.
				if (value < this.ResolutionMin)
				{
					throw new ArgumentOutOfRangeException("value", "Lower than minimal value.");
				}
				if (value > this.ResolutionMax)
				{
					throw new ArgumentOutOfRangeException("value", "Greater than maximal value.");
				}
				this._resolution = value;
			}
		}

		public virtual double ResolutionMin
		{
			get {
				return this._resolutionMin;
			}
		}

		public virtual double ResolutionMax
		{
			get {
				return this._resolutionMax;
			}
		}

		public bool Equals(IScanResolution other)
		{
			if (other == null)
			{
				return false;
			}
			if (!(other is IResolutionSpatial))
			{
				return false;
			}
			// Spatial intervals must match within double.Epsilon, which is in effect exact
			// equality.
			return Math.Abs(this.IntervalInMeter - (other as IResolutionSpatial).IntervalInMeter) < double.Epsilon;
		}
	}
}
