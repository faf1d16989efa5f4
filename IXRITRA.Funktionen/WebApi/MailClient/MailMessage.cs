/*
 * Serializable mail description that GetSystemNetMailMessage converts into a
 * System.Net.Mail.MailMessage, filling in a fixed sender and recipient when the addresses are
 * blank.
 */
using System;
using System.Collections.Generic;

namespace IXRITRA.Funktionen.WebApi.MailClient
{
	[Serializable]
	public class MailMessage
    {
		public bool IsBodyHTML { get; set; } = true;
		/// <summary>
		/// The lists start out empty, so the conversion loops have items to walk; the setters may
		/// still assign null, which the conversion skips.
		/// </summary>
		public MailMessage()
		{
						
			CC = new List<MailAddress>();
			Bcc = new List<MailAddress>();
			Attachments = new List<Attachment>();
		}
		public MailAddress Sender { get; set; }
		public MailAddress Empfänger { get; set; }
		public List<MailAddress> CC { get; set; }
		public List<MailAddress> Bcc { get; set; }
		public string Betreff { get; set; }
		public string Body { get; set; }
		public List<Attachment> Attachments { get; set; }

		public System.Net.Mail.MailMessage GetSystemNetMailMessage()
        {
			System.Net.Mail.MailMessage ret = new System.Net.Mail.MailMessage();
			ret.IsBodyHtml = this.IsBodyHTML;

			// Sender and Empfänger must be set; only their address text may be blank.
			if (string.IsNullOrWhiteSpace(this.Sender.address))
				ret.From = new System.Net.Mail.MailAddress("noreply@mail.example", "ohne Absender");
			else
				ret.From = this.Sender.GetSystemNetMailAddress();

			if (string.IsNullOrWhiteSpace(this.Empfänger.address))
				ret.To.Add(new System.Net.Mail.MailAddress("info@mail.example"));
			else
				ret.To.Add(this.Empfänger.GetSystemNetMailAddress());

			if (this.CC != null)
			{
				foreach (var r in CC)
					ret.CC.Add(r.GetSystemNetMailAddress());
			}

			if (this.Bcc != null)
			{
				foreach (var r in Bcc)
					ret.Bcc.Add(r.GetSystemNetMailAddress());
			}

			// Changes this object's own Betreff, so converting twice without a recipient adds the
			// prefix twice.
			if (string.IsNullOrWhiteSpace(this.Empfänger.address))
				this.Betreff = "[ohne Empfänger] - " + this.Betreff;


			ret.Subject = this.Betreff;
			ret.Body = this.Body;

			// For HTML bodies, line breaks become <br>: CRLF if any occurs, otherwise bare LF. A
			// body that mixes both keeps its bare LFs, e.g. "a\r\nb\nc" becomes "a<br>b\nc".
			if(ret.IsBodyHtml == true && ret.Body.Length > 0)
            {
				if (ret.Body.IndexOf("\r\n") >=0)
					ret.Body = ret.Body.Replace("\r\n", "<br>");
				else if (ret.Body.IndexOf("\n") >= 0)
					ret.Body = ret.Body.Replace("\n", "<br>");
			}



			if (this.Attachments != null)
			{
				foreach (var r in Attachments)
					ret.Attachments.Add(r.GetSystemNetMailAttachment());
			}

			return ret;

		}
        
    }
}
