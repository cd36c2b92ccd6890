// Stand-in for the maker's library Vue.Intrn: InternGeneral, only the member Raltalio calls.
using System.Net;

namespace Vue.Intrn
{
    public static class InternGeneral
    {
        /// <summary>
        /// Sends a HEAD request to url and returns the response headers.
        /// </summary>
        public static WebHeaderCollection GetHeader(string url)
        {
            HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
            request.Method = "HEAD";
            request.UserAgent = Dec.commUserAgent;
            request.Timeout = 10000;
            using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
            {
                return response.Headers;
            }
        }
    }
}
