using System.Runtime.InteropServices;

namespace DotNETOneWaySerialWrapper
{
	public class DNOWSerialWrapper
	{
		/// <summary>
		/// Strings cross as ANSI, and the returned native string is freed by the marshaler with
		/// CoTaskMemFree.
		/// </summary>
		[DllImport("OneWaySerial.dll", CharSet = CharSet.Ansi, EntryPoint = "GetSerial") ]
		public static extern string GetSerial(string serialPassword, int regOptions, int serialExpireDays, int regExpire,
			 int regExpireDay, int regExpireMonth, int regExpireYear);
	}
}
