/*
 * Holds one page of ids with the cursors around it, exposed through TLiB.ITwitterFollowingIds.
 */
using System.Collections.Generic;

namespace RaltalioService.DataContracts
{

    /// <summary>
    /// Unlike the other contracts here, this class has no DataContract attribute, and its list
    /// starts out null rather than empty.
    /// </summary>
    public class TwitterFollowingIds : TLiB.ITwitterFollowingIds
    {
        #region Privates

        List<long> _IDS;
        /// <summary>
        /// The cursors are kept as strings, which matches the string cursor parameter that the
        /// service's id-paging methods accept.
        /// </summary>
        string _NextCursor;
        string _PreviousCursor;
        #endregion

        #region Properties
        public List<long> IDS
        {
            get
            {
                return _IDS;
            }
            set
            {
                _IDS = value;
            }
        }

        public string NextCursor
        {
            get { return _NextCursor; }
            set { _NextCursor = value; }
        }

        public string PreviousCursor
        {
            get { return _PreviousCursor; }
            set { _PreviousCursor = value; }
        }
        #endregion

    }
}
