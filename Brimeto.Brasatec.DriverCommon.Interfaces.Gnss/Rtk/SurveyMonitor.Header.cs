namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    using System;
    using System.Text;
    using System.Text.RegularExpressions;

    public partial class SurveyMonitor
    {
        /// <summary>
        /// Classifies the caster's reply at the start of the received bytes. An HTTP reply
        /// ("HTTP/1.1 401 Unauthorized") ends at the first empty line, an NTRIP 1 reply
        /// ("ICY 200 OK", "SOURCETABLE 200 OK") at the end of its first line. While the reply is
        /// incomplete the state is Started and index is 0; otherwise index is the number of bytes
        /// the reply takes. The nonce of a digest challenge is kept for the authenticated request.
        /// </summary>
        private SurveyMonitorHeaderState FindSurveyMonitorHeaderState(byte[] received, out int index)
        {
            index = 0;
            string text = Encoding.ASCII.GetString(received);

            int lineEnd = text.IndexOf(crLf, StringComparison.Ordinal);
            if (lineEnd < 0)
            {
                return SurveyMonitorHeaderState.Started;
            }

            string statusLine = text.Substring(0, lineEnd);
            if (statusLine.StartsWith("HTTP/", StringComparison.OrdinalIgnoreCase))
            {
                int headerEnd = text.IndexOf(crLf + crLf, StringComparison.Ordinal);
                if (headerEnd < 0)
                {
                    return SurveyMonitorHeaderState.Started;
                }

                index = headerEnd + 2 * crLf.Length;
                Match nonce = Regex.Match(text.Substring(0, headerEnd), "nonce=\"([^\"]*)\"", RegexOptions.IgnoreCase);
                if (nonce.Success)
                {
                    this.sourceTable = nonce.Groups[1].Value;
                }
            }
            else
            {
                index = lineEnd + crLf.Length;
            }

            string[] parts = statusLine.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            string code = parts.Length > 1 ? parts[1] : string.Empty;
            switch (code)
            {
                case "200":
                    return parts[0].Equals("SOURCETABLE", StringComparison.OrdinalIgnoreCase)
                        ? SurveyMonitorHeaderState.SourceTable
                        : SurveyMonitorHeaderState.Ok;
                case "401":
                    return SurveyMonitorHeaderState.Unauthorized;
                case "403":
                    return SurveyMonitorHeaderState.Forbidden;
                default:
                    return SurveyMonitorHeaderState.Unknown;
            }
        }
    }
}
