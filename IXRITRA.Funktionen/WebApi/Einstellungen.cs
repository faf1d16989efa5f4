/*
 * Static defaults for the web API: a base address and a ten-minute timeout.
 */
using System;

namespace IXRITRA.Funktionen.WebApi
{

	public class Einstellungen
	{
		public static Uri BaseAdress = new Uri("https://webapi.example/");
		public static TimeSpan Timeout = new TimeSpan(0, 10, 0); //10 Minuten

	}
}
