/*
 * Settings for a Microsoft Graph client: an application id, a redirect URI and a scope list. Every
 * new instance starts with four base sign-in scopes; the static scope and redirect strings are
 * only templates for callers to add, and are not applied automatically.
 */
using System.Collections.Generic;

namespace IXRITRA.Funktionen.CloudSpeicher.MSGraph
{
	public class GsGraphClientEinstellungen
	{
		public static string OneDriveScope = "Files.ReadWrite";

		public static string OneDriveAppFolderScope = "Files.ReadWrite.AppFolder";
		public static string KalenderScope = "Calendars.ReadWrite";
		public static string KontakteScope = "Contacts.ReadWrite";
		public static string RedirectUriWindows = "https://login.microsoftonline.com/common/oauth2/nativeclient";



		public string ApplicationId { get; set; }
		public List<string> Scopes { get; set; } = new List<string>();
		public string RedirectUri { get; set; }

		/// <summary>
		/// Each instance gets its own list with these four entries, so adding scopes to one object
		/// leaves others unchanged.
		/// </summary>
		public GsGraphClientEinstellungen()
		{
			this.Scopes.Add("User.Read");
			this.Scopes.Add("openid");
			this.Scopes.Add("profile");
			this.Scopes.Add("offline_access");
		}
	}
}
