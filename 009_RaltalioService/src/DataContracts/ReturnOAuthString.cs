/*
 * Returns OAuth credentials together with a string, both as public serialized fields.
 */
using System.Runtime.Serialization;

namespace RaltalioService.DataContracts
{
    [DataContract]
    public class ReturnOAuthString
    {
        public ReturnOAuthString()
        {
            // Non-null defaults mean a freshly built instance shows empty values instead of null.
            OAuthObject = new OAuthCredentials();
            UserData = "";
        }

        //OAuthCredentials
        [DataMember]
        public OAuthCredentials OAuthObject;

        //authorization/authentication URL
        [DataMember]
        public string UserData;

    }
}
