/*
 * An Exception subtype that holds the details of a failed web call: auth type, method, URL, web
 * response, status and parsed error hash. Cast turns it into TLiB.TwitterException and back,
 * property by property. Hash is null after the parameterless constructor and whenever no hash
 * argument is given.
 */
using System;
using System.Runtime.Serialization;
using System.Net;

namespace RaltalioService.DataContracts
{
    [Serializable]
    internal class RaltalioException : Exception
    {
        private string _AuthType;
        private TwitterErrorHash _Hash = null;
        private string _Method;
        private WebResponse _Response;
        private WebExceptionStatus _Status;
        private string _Url;

        public RaltalioException()
        {
        }

        public RaltalioException(string Message, TwitterErrorHash ErrorHash = null)
            : base(Message)
        {
            this.Hash = ErrorHash;
        }

        public RaltalioException(string Message, Exception InnerException, TwitterErrorHash ErrorHash)
            : base(Message, InnerException)
        {
            this.Hash = ErrorHash;
        }

        /// <summary>
        /// Takes its message from InnerException, so this overload needs a non-null inner
        /// exception. Cast's reverse conversion calls it with a null hash and then overwrites that
        /// hash.
        /// </summary>
        public RaltalioException(Exception InnerException, TwitterErrorHash ErrorHash = null)
            : base(InnerException.Message, InnerException)
        {
            this.Hash = ErrorHash;
        }


        [DataMember]
        public string AuthType
        {
            get { return _AuthType; }
            set { _AuthType = value; }
        }

        [DataMember]
        public TwitterErrorHash Hash
        {
            get { return _Hash; }
            set { _Hash = value; }
        }

        [DataMember]
        public string Method
        {
            get { return _Method; }
            set { _Method = value; }
        }

        [DataMember]
        public WebResponse Response
        {
            get { return _Response; }
            set { _Response = value; }
        }

        [DataMember]
        public WebExceptionStatus Status
        {
            get { return _Status; }
            set { _Status = value; }
        }

        [DataMember]
        public string Url
        {
            get { return _Url; }
            set { _Url = value; }
        }
    }
}
