/*
 * Internal data contract that pairs an error string with a request string, and uses the lowercase
 * property names as its serialized member names.
 */
using System.Runtime.Serialization;

namespace RaltalioService.DataContracts
{
    [DataContract]
    class TwitterErrorHash
    {
        private string _error;
        private string _request;

        [DataMember]
        public string error { get { return _error; } set { _error = value; } }

        [DataMember]
        public string request { get { return _request; } set { _request = value; } }
    }
}
