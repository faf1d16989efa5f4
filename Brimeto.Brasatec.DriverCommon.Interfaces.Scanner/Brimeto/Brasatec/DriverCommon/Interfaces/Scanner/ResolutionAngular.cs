/*
 * Represents an angular scan resolution as a pair of spherical angles bounded by a minimum and a
 * maximum. The IntervalInRadian setter uses SphericalAngles.CompareTo to reject values outside
 * those bounds. Equals compares only the current intervals of both objects, horizontally and
 * vertically.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Scanner
{
	using System;
	using Brimeto.Brasatec;
	using Brimeto.Brasatec.Interfaces.Scanner;

	public class ResolutionAngular : IResolutionAngular, IScanResolution, IEquatable<IScanResolution>
	{
		protected SphericalAngles _resolutionMin;

		protected SphericalAngles _resolutionMax;

		protected SphericalAngles _resolution;

		public ResolutionAngular(SphericalAngles resolutionMin, SphericalAngles resolutionMax)
		{
			this._resolutionMin = resolutionMin;
			this._resolutionMax = resolutionMax;
			// This goes through the validating setter, so the bounds must be assigned first or the
			// checks would read unset values. The starting interval is the maximum.
			IntervalInRadian = resolutionMax;
		}

		/// <summary>
		/// The bounds and the interval are left unassigned here, so derived classes must fill the
		/// protected fields themselves.
		/// </summary>
		public ResolutionAngular()
		{
		}

		public virtual ResolutionType ResolutionType
		{
			get {
				return ResolutionType.resolutionAngular;
			}
		}

		public virtual SphericalAngles IntervalInRadian
		{
			get {
				return this._resolution;
			}
			set {
				if (value.CompareTo(this.ResolutionMin) < 0)
				{
					throw new ArgumentOutOfRangeException("value", "Angular resolution lower than minimal value.");
				}
				else
				{
					if (value.CompareTo(this.ResolutionMax) > 0)
					{
						throw new ArgumentOutOfRangeException("value", "Angular resolution greater than maximal value.");
					}
				}
				this._resolution = value;
			}
		}

		public virtual SphericalAngles ResolutionMin
		{
			get {
				return this._resolutionMin;
			}
		}

		public virtual SphericalAngles ResolutionMax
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
			IResolutionAngular resolution = other as IResolutionAngular;
			if (resolution == null)
			{
				return false;
			}
			SphericalAngles myResol = this.IntervalInRadian;
			// double.Epsilon is the smallest positive double, so this is in effect an exact match.
			// The min and max bounds play no part in equality.
			return Math.Abs(myResol.HorizontalAngle - resolution.IntervalInRadian.HorizontalAngle) < double.Epsilon && Math.Abs(myResol.VerticalAngle - resolution.IntervalInRadian.VerticalAngle) < double.Epsilon;
		}
	}
}
