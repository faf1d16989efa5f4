using Brimeto.Brasatec.Interfaces.InstrumentEdmRange;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.InstrumentEdmRange
{
	public abstract class BrasatecInstrumentEdmRangeBase : IBrasatecInstrumentEdmRange
	{
		#region IBrasatecInstrumentEdmRange methods

		/// <summary>
		/// Not virtual, so every derived driver reports the EDM range category.
		/// </summary>
		public InterfaceType InterfaceType
		{
			get { return InterfaceType.InstrumentEdmRange; }
		}

		public abstract IInstrumentEdmRange GetInstrumentEdmRange();
		#endregion
	}
}
