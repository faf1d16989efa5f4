/*
 * Sends a MailMessage through the web API and, if that request throws or returns a non-success
 * status, falls back to sending directly over SMTP. Errors from both attempts collect in the
 * static exceptions list, which each call clears first. LastResponse keeps the API response, and
 * the returned status tells which path succeeded or that both failed.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.WebApi.MailClient
{
	public class MailClient
	{
		
		public static List<Exception> exceptions { get; } = new List<Exception>();

        public static HttpResponseMessage LastResponse { get; private set; }

		public enum eMailResponseStatus : int
        {
			Fehler = -1,
			ErfolgreichPerClient = 0,
			ErfolgreichPerWebAPI = 1
        }


		/// <returns> 
		/// -1 wenn es nicht geklappt hat; 
		///  0 wenn es direkt im Client passiert ist
		///  1 wenn es vom MailClient gesendet wurde
		/// </returns>
		public static async Task<eMailResponseStatus> SendMailAsync(MailMessage message)
        {

			using (var Client = new WebApiClient())
            {


                exceptions.Clear();
                Client.DefaultRequestHeaders.Accept.Clear();
				Client.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));

				eMailResponseStatus ret = eMailResponseStatus.ErfolgreichPerWebAPI;

				try
				{
					
					LastResponse = await Client.PostAsJsonAsync<MailMessage>("api/v1/mail/send", message);
					// Throws on a non-success status code, which sends control to the SMTP
					// fallback just as a transport error would.
					LastResponse.EnsureSuccessStatusCode();
				}
				catch(Exception e)
                {
					exceptions.Add(e);

					// Set before the SMTP attempt, so it remains the result only if the direct
					// send completes.
					ret = eMailResponseStatus.ErfolgreichPerClient;

					try
					{
						using (var msg = message.GetSystemNetMailMessage())
						{
							using (var client = new System.Net.Mail.SmtpClient("smtp.strato.de", 587))
							{
								client.Credentials = new NetworkCredential("noreply@mail.example", "<SMTP_PASSWORD>");
								client.EnableSsl = true;
								client.Timeout = int.MaxValue;
								await client.SendMailAsync(msg);
							}
						}
					}
					catch (Exception ee)
					{
						exceptions.Add(ee);
						ret = eMailResponseStatus.Fehler;
					}
				}
				return ret;

			}
		}		

	}
}
