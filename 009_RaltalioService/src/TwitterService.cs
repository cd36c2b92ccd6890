/*
 * Exposes a WCF session service that relays client requests to Twitter through the TLiB library,
 * plus one file-replacement operation. Nearly every operation follows the same path. Cast converts
 * the incoming data-contract credentials to the library type, a fresh TLiB.Twitter is built from
 * them, one library call is made, and Cast converts the library result back into a data contract.
 * The class has no fields, so nothing carries over between calls and each call must bring complete
 * credentials. TwitterErrorHandler.Handle turns library TwitterExceptions into the exception that
 * is thrown, and other exceptions are rethrown.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.ServiceModel;

namespace RaltalioService
{
    /// <summary>
    /// PerSession gives each client session its own instance, and Multiple lets calls within a
    /// session run at the same time. Because the class has no fields and each call builds its own
    /// TLiB.Twitter, concurrent calls share nothing, but any instance state added later would need
    /// locking. IncludeExceptionDetailInFaults sends exception details back to clients inside
    /// faults.
    /// </summary>
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.PerSession, ConcurrencyMode = ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults = true)]

    public class TwitterService : ITwitterService, IRaltalioUpdateService
    {
        #region ITwitterService Members

        /// <summary>
        /// Returns true whenever the call reaches the service at all. If the service cannot be
        /// reached, the client gets a communication error instead of false.
        /// </summary>
        public bool IsOnline()
        {
            return true;
        }

        /// <summary>
        /// Returns the converted result of the library's GetAuthorizationLink, with credentials in
        /// OAuthObject and a string in UserData. The service stores nothing, so the caller has to
        /// keep the returned credentials and send them back on the next step, such as ValidatePIN
        /// or GetAccessToken.
        /// </summary>
        public RaltalioService.DataContracts.ReturnOAuthString GetAuthorizationLink(RaltalioService.DataContracts.OAuthCredentials oauth_cred)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // The conversion runs inside the try, so a failure while converting the
                // credentials or constructing the library object also reaches the catch blocks
                // below.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.ReturnOAuthString rOAuthDataReturn = tObj.GetAuthorizationLink();

                tObj = null;

                return Cast.CastToOAuthDataReturn(rOAuthDataReturn);
            }
            catch (TLiB.TwitterException tException)
            {
                // Handle returns an exception object, and that object is thrown here in place of
                // the library's TwitterException.
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Follows the same flow as GetAuthorizationLink and differs only in the library call,
        /// which is GetAuthenticationLink.
        /// </summary>
        public RaltalioService.DataContracts.ReturnOAuthString GetAuthenticationLink(RaltalioService.DataContracts.OAuthCredentials oauth_cred)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.ReturnOAuthString rOAuthDataReturn = tObj.GetAuthenticationLink();

                tObj = null;

                return Cast.CastToOAuthDataReturn(rOAuthDataReturn);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Passes the credentials exactly as sent. Any token or verifier from earlier steps must
        /// already be set in oauth_cred by the caller, because nothing is kept from a previous
        /// call.
        /// </summary>
        public RaltalioService.DataContracts.ReturnOAuthString GetAccessToken(RaltalioService.DataContracts.OAuthCredentials oauth_cred)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.ReturnOAuthString rOAuthDataReturn = tObj.GetAccessToken();

                return Cast.CastToOAuthDataReturn(rOAuthDataReturn);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Passes PIN to the library as a separate argument next to the credentials. The PIN string
        /// is not trimmed or checked here.
        /// </summary>
        public RaltalioService.DataContracts.ReturnOAuthString ValidatePIN(RaltalioService.DataContracts.OAuthCredentials oauth_cred, string PIN)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.ReturnOAuthString rOAuthDataReturn = tObj.ValidatePIN(PIN);

                return Cast.CastToOAuthDataReturn(rOAuthDataReturn);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Uses the parameterless TLiB.Twitter constructor, so this check needs no credentials.
        /// </summary>
        public bool IsTwitterOnline()
        {
            try
            {
                TLiB.Twitter oTwitter = new TLiB.Twitter();
                return oTwitter.IsTwitterOnline();

            }
            catch (Exception ex)
            {
                // Writes the method name into Source before rethrowing. Unlike the other
                // operations, this one does not route TwitterExceptions through
                // TwitterErrorHandler.
                ex.Source = "IsTwitterOnline";
                throw ex;
            }
        }

        //LOOKUP
        public RaltalioService.DataContracts.ReturnLookupScreenName LookupByScreenNames(RaltalioService.DataContracts.OAuthCredentials oauth_cred, List<string> list)
        {
            // Looks up many users in one call. The screen names go to the library's Lookup with
            // LookupType.ScreenNames and the Normal collection type, and the result is converted
            // into a ReturnLookupScreenName.
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.ReturnLookupScreenName rTwitterLookup = tObj.Lookup(list, TLiB.LookupType.ScreenNames, TLiB.LookupCollectionType.Normal);

                return Cast.CastToLookupScreenName(rTwitterLookup);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// This is the id counterpart of LookupByScreenNames. The list of longs goes to Lookup with
        /// LookupType.UserIds, and the result comes back as a ReturnLookupUserId.
        /// </summary>
        public RaltalioService.DataContracts.ReturnLookupUserId LookupByUserIds(RaltalioService.DataContracts.OAuthCredentials oauth_cred, List<long> list)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.ReturnLookupUserId rTwitterLookup = tObj.Lookup(list, TLiB.LookupType.UserIds, TLiB.LookupCollectionType.Normal);

                return Cast.CastToLookupUserId(rTwitterLookup);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Array form of LookupByScreenNames. The string[] argument type decides at compile time
        /// which library Lookup overload runs, and everything else is the same.
        /// </summary>
        public RaltalioService.DataContracts.ReturnLookupScreenName LookupByScreenNamesArray(RaltalioService.DataContracts.OAuthCredentials oauth_cred, string[] list)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.ReturnLookupScreenName rTwitterLookup = tObj.Lookup(list, TLiB.LookupType.ScreenNames, TLiB.LookupCollectionType.Normal);

                return Cast.CastToLookupScreenName(rTwitterLookup);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Array form of LookupByUserIds, using the same lookup type and collection type.
        /// </summary>
        public RaltalioService.DataContracts.ReturnLookupUserId LookupByUserIdsArray(RaltalioService.DataContracts.OAuthCredentials oauth_cred, long[] list)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.ReturnLookupUserId rTwitterLookup = tObj.Lookup(list, TLiB.LookupType.UserIds, TLiB.LookupCollectionType.Normal);

                return Cast.CastToLookupUserId(rTwitterLookup);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        //USER

        public RaltalioService.DataContracts.TwitterUser VerifyCredentials(RaltalioService.DataContracts.OAuthCredentials oauth_cred)
        {
            // Takes no input besides the credentials, so the returned user comes entirely from
            // what the library reports for them.
            TLiB.Twitter tObj;

            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterUser rTwitterUser = tObj.User.VerifyCredentials();

                return Cast.CastToTwitterUser(rTwitterUser);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterUser UpdateProfileColors(RaltalioService.DataContracts.OAuthCredentials oauth_cred, System.Windows.Media.Color profile_background_color, System.Windows.Media.Color profile_text_color, System.Windows.Media.Color profile_link_color, System.Windows.Media.Color profile_sidebar_fill_color, System.Windows.Media.Color profile_sidebar_border_color)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                // The arguments keep the order of this method's parameters. All five are Colors,
                // so a reordering here or at a call site would compile and set the wrong colours.
                TLiB.TwitterUser rTwitterUser = tObj.User.UpdateProfileColors(profile_background_color, profile_text_color, profile_link_color, profile_sidebar_fill_color, profile_sidebar_border_color);

                return Cast.CastToTwitterUser(rTwitterUser);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterUser UpdateProfile(RaltalioService.DataContracts.OAuthCredentials oauth_cred, string name, string url, string location, string description)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                // The four strings are passed on in parameter order, so as with the colours, a
                // swap would compile unnoticed. Null or empty values are not filtered here.
                TLiB.TwitterUser rTwitterUser = tObj.User.UpdateProfile(name, url, location, description);

                return Cast.CastToTwitterUser(rTwitterUser);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        //STATUS
        public RaltalioService.DataContracts.TwitterUser ShowUserByScreenName(RaltalioService.DataContracts.OAuthCredentials oauth_cred, string screen_name)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // Fetches a single user. Whether the argument is a string or a long decides which
                // User.Show overload runs.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterUser rTwitterUser = tObj.User.Show(screen_name);

                return Cast.CastToTwitterUser(rTwitterUser);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterUser ShowUserByUserId(RaltalioService.DataContracts.OAuthCredentials oauth_cred, long user_id)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // Same as ShowUserByScreenName, but keyed by numeric id.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterUser rTwitterUser = tObj.User.Show(user_id);

                return Cast.CastToTwitterUser(rTwitterUser);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterStatus Tweet(RaltalioService.DataContracts.OAuthCredentials oauth_cred, string status_text)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                // Posts status_text as given, with no length or empty check here, and returns the
                // converted status that the library reports back.
                TLiB.TwitterStatus rTwitterStatus = tObj.User.Tweet(status_text);

                return Cast.CastToTwitterStatus(rTwitterStatus);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        //TIMELINE

        public IEnumerable<RaltalioService.DataContracts.TwitterStatus> GetTimelineByScreenName(RaltalioService.DataContracts.OAuthCredentials oauth_cred, string screen_name, byte count = 20, string since_id = "", string max_id = "", string page = "")
        {
            // count is a byte, so a caller can ask for at most 255 items. since_id, max_id and
            // page are strings passed on unchanged, and when they are omitted the library receives
            // the empty-string defaults.
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                IEnumerable<TLiB.TwitterStatus> rTimeline = tObj.User.GetTimeline(screen_name, count, since_id, max_id, page);

                // This Cast.CastToTwitterStatus overload converts a whole sequence, while Tweet
                // uses the single-status overload.
                return Cast.CastToTwitterStatus(rTimeline);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public IEnumerable<RaltalioService.DataContracts.TwitterStatus> GetTimelineByUserId(RaltalioService.DataContracts.OAuthCredentials oauth_cred, long user_id, byte count = 20, string since_id = "", string max_id = "", string page = "")
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // Id version of the screen-name timeline, with the same parameters and defaults.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                IEnumerable<TLiB.TwitterStatus> rTimeline = tObj.User.GetTimeline(user_id, count, since_id, max_id, page);

                return Cast.CastToTwitterStatus(rTimeline);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// count defaults to 200 here instead of the 20 used by the per-user timelines, and 200
        /// still fits in a byte.
        /// </summary>
        public IEnumerable<RaltalioService.DataContracts.TwitterStatus> GetHomeTimeline(RaltalioService.DataContracts.OAuthCredentials oauth_cred, byte count = 200, string since_id = "", string max_id = "", string page = "")
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                IEnumerable<TLiB.TwitterStatus> rTimeline = tObj.User.GetHomeTimeline(count, since_id, max_id, page);

                return Cast.CastToTwitterStatus(rTimeline);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        //FRIENDS

        public RaltalioService.DataContracts.TwitterFollowingIds GetFollowingsIdsByScreenName(RaltalioService.DataContracts.OAuthCredentials oauth_cred, string screen_name, string cursor = "-1")
        {
            // Returns one page of ids per call. The cursor string, "-1" by default, is passed on
            // unchanged, and the caller can page by sending back the NextCursor from the returned
            // object.
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterFollowingIds rTwitterFollowingIds = tObj.User.GetFollowingIds(screen_name, cursor);

                return Cast.CastToTwitterFollowingIds(rTwitterFollowingIds);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterFollowingIds GetFollowingsIdsByUserId(RaltalioService.DataContracts.OAuthCredentials oauth_cred, long user_id, string cursor = "-1")
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // Same as the screen-name version, but keyed by numeric user id.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterFollowingIds rTwitterFollowingIds = tObj.User.GetFollowingIds(user_id, cursor);

                return Cast.CastToTwitterFollowingIds(rTwitterFollowingIds);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterFollowerIds GetFollowersIdsByScreenName(RaltalioService.DataContracts.OAuthCredentials oauth_cred, string screen_name, string cursor = "-1")
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // Follower counterpart of GetFollowingsIdsByScreenName. It calls
                // User.GetFollowersIds, returns TwitterFollowerIds, and handles the cursor the
                // same way.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterFollowerIds rTwitterFollowerIds = tObj.User.GetFollowersIds(screen_name, cursor);

                return Cast.CastToTwitterFollowerIds(rTwitterFollowerIds);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterFollowerIds GetFollowersIdsByUserId(RaltalioService.DataContracts.OAuthCredentials oauth_cred, long user_id, string cursor = "-1")
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // Id-keyed follower page, otherwise the same as GetFollowersIdsByScreenName.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterFollowerIds rTwitterFollowerIds = tObj.User.GetFollowersIds(user_id, cursor);

                return Cast.CastToTwitterFollowerIds(rTwitterFollowerIds);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterUser FollowByScreenName(RaltalioService.DataContracts.OAuthCredentials oauth_cred, string screen_name, bool notification = false, bool include_entities = false)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // Follows the named user and returns the converted user object. notification and
                // include_entities are forwarded unchanged and both default to false.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterUser rTwitterUser = tObj.User.Follow(screen_name, notification, include_entities);

                return Cast.CastToTwitterUser(rTwitterUser);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterUser FollowByUserId(RaltalioService.DataContracts.OAuthCredentials oauth_cred, long user_id, bool notification = false, bool include_entities = false)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // Id version of FollowByScreenName.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterUser rTwitterUser = tObj.User.Follow(user_id, notification, include_entities);

                return Cast.CastToTwitterUser(rTwitterUser);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterUser UnFollowByScreenName(RaltalioService.DataContracts.OAuthCredentials oauth_cred, string screen_name, bool notification = false, bool include_entities = false)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // Mirror of FollowByScreenName that calls User.UnFollow with the same three
                // arguments.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterUser rTwitterUser = tObj.User.UnFollow(screen_name, notification, include_entities);

                return Cast.CastToTwitterUser(rTwitterUser);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public RaltalioService.DataContracts.TwitterUser UnFollowByUserId(RaltalioService.DataContracts.OAuthCredentials oauth_cred, long user_id, bool notification = false, bool include_entities = false)
        {
            TLiB.Twitter tObj;

            //initialize the Twitter object with our oauth credentials
            try
            {
                // Id version of UnFollowByScreenName.
                tObj = new TLiB.Twitter(Cast.CastToOAuthCredentials(oauth_cred));

                TLiB.TwitterUser rTwitterUser = tObj.User.UnFollow(user_id, notification, include_entities);

                return Cast.CastToTwitterUser(rTwitterUser);
            }
            catch (TLiB.TwitterException tException)
            {
                throw TwitterErrorHandler.Handle(tException);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Overwrites the file at updater_path with the file at target_path and then deletes
        /// target_path, which works like a move onto an existing file. It returns false without
        /// touching anything when updater_path does not exist, and false on any exception.
        /// </summary>
        public bool UpdateExec(string updater_path, string target_path)
        {
            try
            {
                // The check is on updater_path, not target_path. A missing target file makes
                // File.Copy throw, and that ends up as false below.
                if (File.Exists(updater_path))
                {
                    // Copied over the old updater, so a failed copy leaves the old one in place.
                    File.Copy(target_path, updater_path, true);
                    // This runs only after the copy has succeeded. If the delete throws, the copy
                    // is already done but the method still returns false.
                    File.Delete(target_path);
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception)
            {

                // Every exception, including bad paths and access errors, collapses into false, so
                // the caller cannot tell which step failed.
                return false;
            }
        }

        #endregion
    }
}
