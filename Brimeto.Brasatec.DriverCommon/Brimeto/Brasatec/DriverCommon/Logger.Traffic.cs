using System.Text;

namespace Brimeto.Brasatec.DriverCommon
{
	public partial class Logger
	{
		/// <summary>
		/// The first length bytes as hexadecimal pairs, each after a space: " 0A FF".
		/// </summary>
		private static string BytesToString(byte[] data, int length)
		{
			if (data == null)
			{
				return string.Empty;
			}
			int count = length < data.Length ? length : data.Length;
			StringBuilder stringBuilder = new StringBuilder(count * 3);
			for (int i = 0; i < count; i++)
			{
				stringBuilder.AppendFormat(" {0:X2}", data[i]);
			}
			return stringBuilder.ToString();
		}
	}
}
