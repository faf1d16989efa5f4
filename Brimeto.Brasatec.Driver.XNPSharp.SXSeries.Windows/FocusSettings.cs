/*
 * Mutable struct of four boolean switches, a FocusMode2 mode and six offsets; in a default
 * instance Mode is FocusOff.
 */
namespace DeviceMessages {
	internal struct FocusSettings {
		public bool IsEnabled;
		public bool IsLocked;
		public bool IsInverted;
		public bool IsAveraged;
		public FocusMode2 Mode;
		public double Offset1;
		public double Offset2;
		public double Offset3;
		public double Offset4;
		public double Offset5;
		public double Offset6;
	}
}
