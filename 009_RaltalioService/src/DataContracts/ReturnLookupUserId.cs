/*
 * Wraps the users returned by an id-based lookup together with the kind of lookup that produced
 * them.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace RaltalioService.DataContracts
{
    [DataContract]
    public class ReturnLookupUserId
    {
        private List<TwitterUser> _Result;
        private Common.LookupType _Type;

        //default constructors
        public ReturnLookupUserId()
        {
            // These defaults apply only to instances built in code, because the data contract
            // serializer does not run this constructor when it deserializes.
            _Result = new List<TwitterUser>();
            _Type = Common.LookupType.UserIds;
        }

        [DataMember]
        public List<TwitterUser> Result { get { return _Result; } set { _Result = value; } }

        [DataMember]
        public Common.LookupType Type { get { return _Type; } set { _Type = value; } }
    }
}
