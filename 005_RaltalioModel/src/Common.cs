/*
 * Holds the status structs for a sync made of three calls (followers, followings and credential
 * verification) plus a final ID snapshot step, and a helper that builds that snapshot. SnapList
 * sorts two ID lists into SnappedId entries: mutual IDs first, then IDs only in the followings
 * list, then IDs only in the followers list. It removes matched IDs from both lists it is given,
 * so the caller's lists change.
 */
namespace Raltalio.Model.Common
{
    using System;
    using System.Windows;
    using System.Collections.Generic;
    using System.Security.Cryptography;
    using System.ServiceModel;//WCFサービス接続用
    using System.ServiceModel.Channels;//WCFサービス接続用
    using System.Runtime.Serialization.Json;//WCFサービス接続用
    using System.Xml;//WCFサービス接続用


    //------------------------------------------------------------------------
    // namespace Common.
    //
    // Common setting.
    //------------------------------------------------------------------------
        public struct SyncProgressStatus
        {
            public SyncCallStatus GetFollowers;
            public SyncCallStatus GetFollowings;
            public SyncCallStatus VerifyCredential;

            public bool IsProcessed;

            /// <summary>
            /// The bool argument is ignored; the constructor only sets every field explicitly, so
            /// each nested SyncCallStatus gets an empty status string instead of the null that
            /// default(SyncCallStatus) would give.
            /// </summary>
            public SyncProgressStatus(bool dummy)
            {
                GetFollowers = new SyncCallStatus(false);
                GetFollowings = new SyncCallStatus(false);
                VerifyCredential = new SyncCallStatus(false);

                IsProcessed = false;
            }
        }

        public struct SyncCallStatus
        {
            public bool IsLoading;
            public bool IsFinished;
            public string status;

            public SyncCallStatus(bool dummy)
            {
                IsLoading = false;
                IsFinished = false;
                // An empty string rather than null, so reading status before any update gives no
                // null reference.
                status = "";
            }
        }

        public struct SyncLoadingProcess
        {
            public bool GetFollowers;
            public bool GetFollowings;
            public bool VerifyCredential;

            public bool SnapIDs;

            public SyncLoadingProcess(bool dummy)
            {
                GetFollowers = false;
                GetFollowings = false;
                VerifyCredential = false;
                SnapIDs = false;
            }

            /// <summary>
            /// True only once all three call flags are set; SnapIDs is not checked here.
            /// </summary>
            public bool IsCallsDone()
            {
                if (GetFollowers && GetFollowings && VerifyCredential)
                {
                    return true;
                }
                return false;
            }

            /// <summary>
            /// Needs all three calls done and SnapIDs set, so a snapshot marked done before the
            /// calls are done still gives false.
            /// </summary>
            public bool IsFinished()
            {
                if (IsCallsDone() && SnapIDs)
                {
                    return true;
                }
                return false;
            }
        }

        public struct SnappedId
        {
            public long tid;
            public bool IsUserFollowing;
            public bool IsAuthUserFollowing;
            public SnappedId(long id, bool is_user_following, bool is_auth_user_following)
            {
                tid = id;
                IsUserFollowing = is_user_following;
                IsAuthUserFollowing = is_auth_user_following;
            }
        }

    public static class Utilities
    {
        /// <summary>
        /// Example: followings [1,2,3] and followers [2,4] give (2,true,true), (1,false,true),
        /// (3,false,true), (4,true,false). Each Contains call scans the list, so the cost grows
        /// with the product of the two list sizes.
        /// </summary>
        internal static List<SnappedId> SnapList(List<long> followingsid, List<long> followersid)
        {
            List<long> followingsid_copy = new List<long>();
            // The loop walks this copy because the original followings list loses items inside the
            // loop, and removing items from a list during its own foreach throws.
            followingsid_copy.AddRange(followingsid);


            List<Common.SnappedId> sidlist = new List<Common.SnappedId>();

            foreach (var following in followingsid_copy)
            {
                long nid = following;
                if (followersid.Contains(nid))//相互フォロんと
                {
                    sidlist.Add(new Common.SnappedId(nid, true, true));
                    // RemoveAll drops every copy of a mutual ID. A repeated mutual ID in the
                    // followings list is therefore added only once, because the second time it is
                    // no longer in the followers list.
                    followersid.RemoveAll(id => id == nid);//相互フォロんとは他の項目には用無しなので、全て削除
                    followingsid.RemoveAll(id => id == nid);//新ﾌｫﾛｰのﾘｽﾄから削除(相互の為)
                }
            }

            // Only non-mutual followings remain here; repeated IDs among them are each added
            // again.
            foreach (var following in followingsid)//ﾌｫﾛｰするかもしれないﾘｽﾄ
            {
                long nid = following;
                sidlist.Add(new Common.SnappedId(nid, false, true));//"他人"のﾌｫﾛｰなので"is_auth_user_following"は真
            }

            //相互ﾌｫﾛｰ以外の項目にも該当しないという意味でﾘﾆ(",)
            foreach (var follower in followersid)//ﾌｫﾛｰされそうなﾘｽﾄ
            {
                // Only followers not matched as mutual remain, so no ID appears both here and as
                // mutual.
                long nid = follower;
                sidlist.Add(new Common.SnappedId(nid, true, false));
            }

            return sidlist;
        }
    }
}
