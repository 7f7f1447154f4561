// GPCommon: notifications to the logging service, posted as JSON (message, level, tag) to the URL
// that the program's settings give.
using System;
using System.Collections.Generic;
using System.Net;
using System.Web.Script.Serialization;

namespace GPCommon
{
    public class Loggly
    {
        public enum LogLevelType
        {
            Informational = 1,
            Error = 2
        }

        // A notification never stops its caller: an empty URL sends nothing, a failure is only logged.
        public static void SendLog(string url, string message, LogLevelType level, string tag)
        {
            if (string.IsNullOrEmpty(url))
                return;
            var body = new Dictionary<string, string> { { "message", message }, { "level", level.ToString() }, { "tag", tag } };
            try
            {
                using (var client = new WebClient())
                {
                    client.Headers[HttpRequestHeader.ContentType] = "application/json";
                    client.UploadString(url, new JavaScriptSerializer().Serialize(body));
                }
            }
            catch (Exception ex)
            {
                Common.log.Error("notification not sent: " + ex.Message);
            }
        }
    }
}
