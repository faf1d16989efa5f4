namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper
{
	/// <summary>
	/// The state of a scan.
	/// </summary>
	public enum ScanStateProxy
	{
		/// <summary>
		/// The scanner is idle and has no active scans.
		/// </summary>
		ScanState_Idle = 0,

		/// <summary>
		/// A scan is currently starting.
		/// </summary>
		ScanState_Starting = 1,

		/// <summary>
		/// A scan is currently running.
		/// </summary>
		ScanState_Running = 2,

		/// <summary>
		/// A scan is currently suspending.
		/// </summary>
		ScanState_Suspending = 3,

		/// <summary>
		/// A scan is currently suspended.
		/// </summary>
		ScanState_Suspended = 4,

		/// <summary>
		/// A scan is currently resuming.
		/// </summary>
		ScanState_Resuming = 5,

		/// <summary>
		/// A scan is currently stopping.
		/// </summary>
		ScanState_Stopping = 6,

	}
}
