/*
 * A lookup result that pairs the input strings in InitialCollection with the users found in
 * Result, and records which lookup and collection kind produced it; Cast copies it to and from
 * TLiB.ReturnLookupScreenName.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace RaltalioService.DataContracts
{
    [DataContract]
    public class ReturnLookupScreenName
    {
        private List<string> _InitialCollection;
        private Common.LookupCollectionType _LookupCollectionType;
        private List<TwitterUser> _Result;
        private Common.LookupType _Type;

        /// <summary>
        /// Both lists start empty so callers such as Cast can Add without a null check. Type
        /// defaults to ScreenNames and LookupCollectionType to its zero member, AutoFollowBack. The
        /// setters accept null, which would undo this.
        /// </summary>
        public ReturnLookupScreenName()
        {
            _InitialCollection = new List<string>();
            _Result = new List<TwitterUser>();
            _Type = Common.LookupType.ScreenNames;
        }

        [DataMember]
        public List<string> InitialCollection
        {
            get { return _InitialCollection; }
            set { _InitialCollection = value; }
        }

        [DataMember]
        public Common.LookupCollectionType LookupCollectionType
        {
            get { return _LookupCollectionType; }
            set { _LookupCollectionType = value; }
        }

        [DataMember]
        public List<TwitterUser> Result
        {
            get { return _Result; }
            set { _Result = value; }
        }
        
        [DataMember]
        public Common.LookupType Type
        {
            get { return _Type; }
            set { _Type = value; }
        }

    }
}
