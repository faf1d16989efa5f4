using System;
using Brimeto.Brasatec.Interfaces.Scanner;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Scanner
{
	/// <summary>
	/// Class that implements interface IResolutionTimeBased.
	/// Forms structure of needed fields that can be used directly or
	/// encapsulated to build more complicated specific resolutions.
	/// <note>This class is not able to instantiate since it has protected constructors.</note>
	/// </summary>
	public class ResolutionTimeBased : IResolutionTimeBased
	{
		#region Initialization

		/// <summary>
		/// Defaults leave the range open from zero to TimeSpan.MaxValue when the parameterless
		/// constructor is used.
		/// </summary>
		private TimeSpan _timeLimitMin = TimeSpan.Zero;
		private TimeSpan _timeLimitMax = TimeSpan.MaxValue;

		/// <summary>
		/// Bounds are stored without checking that min is not above max; if it is, every TimeLimit
		/// set throws.
		/// </summary>
		protected ResolutionTimeBased(TimeSpan timeLimitMin, TimeSpan timeLimitMax)
		{
			_timeLimitMin = timeLimitMin;
			_timeLimitMax = timeLimitMax;
		}

		protected ResolutionTimeBased()
		{
		}

		#endregion


		#region IScanResolution Members

		public ResolutionType ResolutionType
		{
			get { return ResolutionType.TimeBased; }
		}

		#endregion


		#region IEquatable<IScanResolution> Members

		/// <summary>
		/// Compare two resolutions of the same type.
		/// </summary>
		/// <param name="other">To compare with.</param>
		/// <returns>True -if equals to, false -otherwise.</returns>
		public bool Equals(IScanResolution other)
		{
			// Only TimeLimit is compared, so resolutions with different bounds or concrete types
			// are equal when their limits match.
			return (other != null) &&
			       (other is IResolutionTimeBased) &&
			       (this.TimeLimit == (other as IResolutionTimeBased).TimeLimit);
		}

		#endregion


		#region IResolutionTimeBased Members

		private TimeSpan _timeLimit = TimeSpan.Zero;

		public virtual TimeSpan TimeLimit
		{
			get { return _timeLimit; }
			// Bounds are read through the virtual properties, so a subclass that overrides them
			// changes what is accepted. Both ends are inclusive.
			set
			{
				if (value < TimeLimitMin)
					throw new ArgumentOutOfRangeException("value", "Lower than minimal value.");

				if (value > TimeLimitMax)
					throw new ArgumentOutOfRangeException("value", "Greater than maximal value.");


				// The initial zero is never range-checked, so TimeLimit can read below a positive
				// TimeLimitMin until first set.
				_timeLimit = value;
			}
		}

		public virtual TimeSpan TimeLimitMin
		{
			get { return _timeLimitMin; }
		}

		public virtual TimeSpan TimeLimitMax
		{
			get { return _timeLimitMax; }
		}

		#endregion
	}
}
