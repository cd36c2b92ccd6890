// Stand-in for the maker's library Vue.Intrn: Webpost, only the members Raltalio calls.
using System;
using System.Collections.Specialized;
using System.Configuration;
using System.Net;
using System.Threading.Tasks;

namespace Vue.Intrn
{
    public class Webpost
    {
        /// <summary>
        /// The appSettings key of the application's configuration that holds the feedback address.
        /// </summary>
        public const string FeedbackUrlKey = "FeedbackUrl";

        public enum Enum_FeedbackType
        {
            Debug_Issue,
        }

        // Named only by the client's unused event handlers; no member is read.
        public enum PostType
        {
        }

        // Named only by the client's unused event handlers; no member is read.
        public enum Enum_URLStatus
        {
        }

        /// <summary>
        /// Posts the feedback as a form to the address in appSettings[FeedbackUrlKey] on a pool
        /// thread and returns at once; the task ends when the server has answered. A missing
        /// address throws here, before anything is sent.
        /// </summary>
        public Task PostFeedbackAsync(Enum_FeedbackType feedbackType, string application, string subject,
            string senderName, string toMail, string toName, string fromMail, string body)
        {
            string url = ConfigurationManager.AppSettings[FeedbackUrlKey];
            if (String.IsNullOrEmpty(url))
            {
                throw new ConfigurationErrorsException("appSettings has no " + FeedbackUrlKey + " address.");
            }
            var form = new NameValueCollection
            {
                { "type", feedbackType.ToString() },
                { "application", application },
                { "subject", subject },
                { "sender_name", senderName },
                { "to_mail", toMail },
                { "to_name", toName },
                { "from_mail", fromMail },
                { "body", body },
            };
            return Task.Run(() =>
            {
                using (var client = new WebClient())
                {
                    client.Headers[HttpRequestHeader.UserAgent] = Dec.commUserAgent;
                    client.UploadValues(url, "POST", form);
                }
            });
        }
    }
}
