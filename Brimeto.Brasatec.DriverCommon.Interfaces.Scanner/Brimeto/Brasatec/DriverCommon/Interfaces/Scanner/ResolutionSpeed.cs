/*
 * Speed-based resolution made of a frequency and a vertical speed, each with its own bounds. By
 * default the frequency is 1.0 in a range of 0 to 100 and the vertical speed is 0.1 in a range of
 * 0 to 100. Both setters validate against the virtual Min and Max properties and throw
 * ArgumentOutOfRangeException outside them. Equality requires both values to match within
 * double.Epsilon.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Scanner
{
	using System;
	using Brimeto.Brasatec.Interfaces.Scanner;

	public class ResolutionSpeed : IResolutionSpeed, IScanResolution, IEquatable<IScanResolution>
	{
		private readonly double _frequencyMin;

		/// <summary>
		/// Field initializers run before either constructor body, so the four-argument constructor
		/// overwrites these defaults and the parameterless one keeps them.
		/// </summary>
		private readonly double _frequencyMax = 100.0;

		/// <summary>
		/// The starting values are never checked against the bounds. With frequencyMin set to 5,
		/// for example, Frequency still reads 1.0 until it is set.
		/// </summary>
		private double _frequency = 1.0;

		private double _verticalSpeed = 0.1;

		private readonly double _verticalSpeedMin;

		private readonly double _verticalSpeedMax = 100.0;

		/// <summary>
		/// This replaces only the bounds; the current frequency and vertical speed keep their
		/// initial values.
		/// </summary>
		protected ResolutionSpeed(double frequencyMin, double frequencyMax, double vspeedMin, double vspeedMax)
		{
			this._frequencyMin = frequencyMin;
			this._frequencyMax = frequencyMax;
			this._verticalSpeedMin = vspeedMin;
			this._verticalSpeedMax = vspeedMax;
		}

		protected ResolutionSpeed()
		{
		}

		public virtual ResolutionType ResolutionType
		{
			get {
				return ResolutionType.resolutionSpeed;
			}
		}

		public virtual double Frequency
		{
			get {
				return this._frequency;
			}
			set {
				// The check uses the virtual FrequencyMin and FrequencyMax, so a subclass that
				// overrides them changes the accepted range.
				if (value < this.FrequencyMin)
				{
					throw new ArgumentOutOfRangeException("value", "Lower than minimal value.");
				}
				if (value > this.FrequencyMax)
				{
					throw new ArgumentOutOfRangeException("value", "Greater than maximal value.");
				}
				this._frequency = value;
			}
		}

		public virtual double FrequencyMin
		{
			get {
				return this._frequencyMin;
			}
		}

		public virtual double FrequencyMax
		{
			get {
				return this._frequencyMax;
			}
		}

		public virtual double VerticalSpeed
		{
			get {
				return this._verticalSpeed;
			}
			set {
				// This uses the same validation pattern as Frequency, here against
				// VerticalSpeedMin and VerticalSpeedMax.
				if (value < this.VerticalSpeedMin)
				{
					throw new ArgumentOutOfRangeException("value", "Lower than minimal value.");
				}
				if (value > this.VerticalSpeedMax)
				{
					throw new ArgumentOutOfRangeException("value", "Greater than maximal value.");
				}
				this._verticalSpeed = value;
			}
		}

		public virtual double VerticalSpeedMin
		{
			get {
				return this._verticalSpeedMin;
			}
		}

		public virtual double VerticalSpeedMax
		{
			get {
				return this._verticalSpeedMax;
			}
		}

		public bool Equals(IScanResolution other)
		{
			if (other == null)
			{
				return false;
			}
			if (!(other is IResolutionSpeed))
			{
				return false;
			}
			// The vertical speed is compared only when the frequencies already match. The bounds
			// are never compared.
			if (Math.Abs(this.Frequency - (other as IResolutionSpeed).Frequency) < double.Epsilon)
			{
				return Math.Abs(this.VerticalSpeed - (other as IResolutionSpeed).VerticalSpeed) < double.Epsilon;
			}
			return false;
		}
	}
}
