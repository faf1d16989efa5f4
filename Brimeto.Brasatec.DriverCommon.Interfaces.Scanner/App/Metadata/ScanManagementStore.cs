/*
 * Stores scan-management settings: it reports that scan management is handled by the SDK, keeps an
 * instrument file folder path that callers set, and exposes a read-only next scan name.
 */
namespace App.Metadata
{
	using Brimeto.Brasatec.Interfaces.Scanner;

	internal class ScanManagementStore : IManagementInternalStorage, IScanManagement
	{
		private string _InstDir;

		private readonly string _NextScan;

		public ScanManagementStore()
		{
			// The folder starts as an empty string rather than null.
			InstrumentFileFolder = string.Empty;
		}

		public Brimeto.Brasatec.Interfaces.Scanner.ScanManageType ScanManageType
		{
			get {
				return ScanManageType.HandledBySdk;
			}
		}

		public string InstrumentFileFolder
		{
			get {
				return _InstDir;
			}
			set {
				_InstDir = value;
			}
		}

		public string NextScanName
		{
			get {
				return _NextScan;
			}
		}
	}
}
