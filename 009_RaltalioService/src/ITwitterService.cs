/*
 * Declares the WCF contract a client uses for Twitter work: two parameterless online checks, OAuth
 * steps that each return a ReturnOAuthString, user lookups, profile updates, posting, timelines,
 * follow-id lists and follow changes. Every other operation takes OAuthCredentials as its first
 * argument, so the caller supplies credentials on each call. Most user-targeted operations come in
 * screen-name and user-id pairs.
 */
using System.ServiceModel;
using System.Collections.Generic;
using System.Windows.Media;
using RaltalioService.DataContracts;

namespace RaltalioService {
    [ServiceContract]
    public interface ITwitterService {
        [OperationContract]
        bool IsOnline();

        [OperationContract]
        ReturnOAuthString GetAuthorizationLink( OAuthCredentials oauth_cred );

        [OperationContract]
        ReturnOAuthString GetAuthenticationLink( OAuthCredentials oauth_cred );

        [OperationContract]
        ReturnOAuthString GetAccessToken( OAuthCredentials oauth_cred );

        [OperationContract]
        ReturnOAuthString ValidatePIN( OAuthCredentials oauth_cred, string PIN );

        [OperationContract]
        bool IsTwitterOnline();
        /// <summary>
        /// WCF does not allow overloaded operation names within one contract, so each List form and
        /// its array twin below carry distinct names.
        /// </summary>
        [OperationContract]
        ReturnLookupScreenName LookupByScreenNames( OAuthCredentials oauth_cred, List<string> list );

        [OperationContract]
        ReturnLookupUserId LookupByUserIds( OAuthCredentials oauth_cred, List<long> list );

        [OperationContract]
        ReturnLookupScreenName LookupByScreenNamesArray( OAuthCredentials oauth_cred, string[] list );

        [OperationContract]
        ReturnLookupUserId LookupByUserIdsArray( OAuthCredentials oauth_cred, long[] list );

        [OperationContract]
        TwitterUser VerifyCredentials( OAuthCredentials oauth_cred );

        /// <summary>
        /// The colors are WPF System.Windows.Media.Color structs, passed as five separate values.
        /// </summary>
        [OperationContract]
        TwitterUser UpdateProfileColors( OAuthCredentials oauth_cred, Color profile_background_color, Color profile_text_color, Color profile_link_color, Color profile_sidebar_fill_color, Color profile_sidebar_border_color );

        [OperationContract]
        TwitterUser UpdateProfile( OAuthCredentials oauth_cred, string name, string url, string location, string description );

        [OperationContract]
        TwitterUser ShowUserByScreenName( OAuthCredentials oauth_cred, string screen_name );

        [OperationContract]
        TwitterUser ShowUserByUserId( OAuthCredentials oauth_cred, long user_id );

        [OperationContract]
        TwitterStatus Tweet( OAuthCredentials oauth_cred, string status_text );

        /// <summary>
        /// count is a byte, so no caller can ask for more than 255 statuses. These default values
        /// apply only to C# callers compiled against this interface, since WCF does not carry them
        /// in the message and a generated proxy requires every argument.
        /// </summary>
        [OperationContract]
        IEnumerable<TwitterStatus> GetTimelineByScreenName( OAuthCredentials oauth_cred, string screen_name, byte count = 20, string since_id = "", string max_id = "", string page = "" );

        [OperationContract]
        IEnumerable<TwitterStatus> GetTimelineByUserId( OAuthCredentials oauth_cred, long user_id, byte count = 20, string since_id = "", string max_id = "", string page = "" );

        /// <summary>
        /// The home timeline defaults to 200 statuses, against 20 for the per-user timelines, still
        /// within the byte range.
        /// </summary>
        [OperationContract]
        IEnumerable<TwitterStatus> GetHomeTimeline( OAuthCredentials oauth_cred, byte count = 200, string since_id = "", string max_id = "", string page = "" );

        /// <summary>
        /// cursor travels as a string, and the default "-1" is the value Twitter's cursored
        /// endpoints take for the first page.
        /// </summary>
        [OperationContract]
        TwitterFollowingIds GetFollowingsIdsByScreenName( OAuthCredentials oauth_cred, string screen_name, string cursor = "-1" );

        [OperationContract]
        TwitterFollowingIds GetFollowingsIdsByUserId( OAuthCredentials oauth_cred, long user_id, string cursor = "-1" );

        [OperationContract]
        TwitterFollowerIds GetFollowersIdsByScreenName( OAuthCredentials oauth_cred, string screen_name, string cursor = "-1" );

        [OperationContract]
        TwitterFollowerIds GetFollowersIdsByUserId( OAuthCredentials oauth_cred, long user_id, string cursor = "-1" );

        /// <summary>
        /// notification and include_entities both default to false, and the unfollow operations
        /// take the same pair of flags.
        /// </summary>
        [OperationContract]
        TwitterUser FollowByScreenName( OAuthCredentials oauth_cred, string screen_name, bool notification = false, bool include_entities = false );

        [OperationContract]
        TwitterUser FollowByUserId( OAuthCredentials oauth_cred, long user_id, bool notification = false, bool include_entities = false );

        [OperationContract]
        TwitterUser UnFollowByScreenName( OAuthCredentials oauth_cred, string screen_name, bool notification = false, bool include_entities = false );

        [OperationContract]
        TwitterUser UnFollowByUserId( OAuthCredentials oauth_cred, long user_id, bool notification = false, bool include_entities = false );
    }
}
