using Brimeto.Brasatec.Interfaces.InstrumentAccuracies;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.InstrumentAccuracies
{
	public abstract class BrasatecInstrumentAccuraciesBase : IBrasatecInstrumentAccuracies
	{
		/// <summary>
		/// Not virtual, so every derived driver reports the accuracies category and only has to
		/// implement GetAccuracy.
		/// </summary>
		public InterfaceType InterfaceType
		{
			get { return InterfaceType.InstrumentAccuracies; }
		}

		/// <summary>
		/// Gets the maximum deviation, in: horizontal angle, vertical (zenith) angle and linear(mm) measurement and diameter size.
		/// </summary>
		/// <returns>angle accuracy, distance accuracy in mm and diameter</returns>
		public abstract IInstrumentAccuracy GetAccuracy();
	}
}
