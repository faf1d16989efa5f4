using Brimeto.Brasatec.Interfaces.InstrumentEdmRange;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.InstrumentEdmRange
{
	public abstract class BrasatecInstrumentEdmRangeBase : IBrasatecInstrumentEdmRange
	{
		#region IBrasatecInstrumentEdmRange methods

		/// <summary>
		/// Not virtual, so every derived driver reports the accuracies category, the same one as
		/// the accuracies base.
		/// </summary>
		public InterfaceType InterfaceType
		{
			get { return InterfaceType.InstrumentAccuracies; }
		}

		public abstract IInstrumentEdmRange GetInstrumentEdmRange();
		#endregion
	}
}
