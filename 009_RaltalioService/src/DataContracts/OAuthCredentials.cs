/*
 * Carries a client's OAuth settings and tokens across the service boundary, and implements
 * TLiB.IOAuthCredentials so the same object can also be seen through that interface. Every
 * property is a plain pass-through to its backing field with no validation, so null or empty
 * strings go through unchanged.
 */
using System.Runtime.Serialization;

namespace RaltalioService.DataContracts
{
    /// <summary>
    /// Only members marked DataMember are serialized. All nine properties are marked, under their
    /// property names, so renaming a property changes the serialized contract.
    /// </summary>
    [DataContract]
    public class OAuthCredentials : TLiB.IOAuthCredentials
    {
        private string _ConsumerKey;
        private string _ConsumerSecret;
        private string _DBPath;
        private string _OAuthCallbackURL;
        private string _OAuthToken;
        private string _OAuthTokenSecret;
        private string _OAuthVerifier;
        /// <summary>
        /// This is the only non-string member. It defaults to 0 when never set, and a reader cannot
        /// tell that apart from an explicit 0.
        /// </summary>
        private long _tUserId;
        private string _tUserScreenName;

        [DataMember]
        public string ConsumerKey
        {
            get { return _ConsumerKey; }
            set { _ConsumerKey = value; }
        }

        [DataMember]
        public string ConsumerSecret
        {
            get { return _ConsumerSecret; }
            set { _ConsumerSecret = value; }
        }

        [DataMember]
        public string DBPath
        {
            get { return _DBPath; }
            set { _DBPath = value; }
        }

        [DataMember]
        public string OAuthCallbackURL
        {
            get { return _OAuthCallbackURL; }
            set { _OAuthCallbackURL = value; }
        }

        [DataMember]
        public string OAuthToken
        {
            get { return _OAuthToken; }
            set { _OAuthToken = value; }
        }

        [DataMember]
        public string OAuthTokenSecret
        {
            get { return _OAuthTokenSecret; }
            set { _OAuthTokenSecret = value; }
        }

        [DataMember]
        public string OAuthVerifier
        {
            get { return _OAuthVerifier; }
            set { _OAuthVerifier = value; }
        }

        [DataMember]
        public long tUserId
        {
            get { return _tUserId; }
            set { _tUserId = value; }
        }

        [DataMember]
        public string tUserScreenName
        {
            get { return _tUserScreenName; }
            set { _tUserScreenName = value; }
        }
    }
}
