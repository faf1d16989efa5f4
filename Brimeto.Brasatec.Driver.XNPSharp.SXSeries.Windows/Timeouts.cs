/*
 * Integer timing constants. DefaultTimeout, ConnectTimeout, ReadTimeout and WriteTimeout share
 * 5000, while CalibrationTimeout and SearchTimeout are the largest at 120000.
 */
namespace DeviceMessages {
	internal static class Timeouts {
		public const int DefaultTimeout = 5000;
		public const int MeasureTimeout = 12000;
		public const int ConnectTimeout = 5000;
		public const int ReadTimeout = 5000;
		public const int WriteTimeout = 5000;
		public const int CalibrationTimeout = 120000;
		public const int MoveTimeout = 30000;
		public const int FocusTimeout = 90000;
		public const int SearchTimeout = 120000;
		public const int PollInterval = 8000;
	}
}
