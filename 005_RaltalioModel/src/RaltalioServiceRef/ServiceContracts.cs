namespace Raltalio.Model.RaltalioServiceRef {
    
    
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="RaltalioServiceRef.ITwitterService")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public interface ITwitterService {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/IsOnline", ReplyAction="http://tempuri.org/ITwitterService/IsOnlineResponse")]
        bool IsOnline();
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/IsOnline", ReplyAction="http://tempuri.org/ITwitterService/IsOnlineResponse")]
        System.IAsyncResult BeginIsOnline(System.AsyncCallback callback, object asyncState);
        
        bool EndIsOnline(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/GetAuthorizationLink", ReplyAction="http://tempuri.org/ITwitterService/GetAuthorizationLinkResponse")]
        Raltalio.Model.RaltalioServiceRef.ReturnOAuthString GetAuthorizationLink(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/GetAuthorizationLink", ReplyAction="http://tempuri.org/ITwitterService/GetAuthorizationLinkResponse")]
        System.IAsyncResult BeginGetAuthorizationLink(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.ReturnOAuthString EndGetAuthorizationLink(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/GetAuthenticationLink", ReplyAction="http://tempuri.org/ITwitterService/GetAuthenticationLinkResponse")]
        Raltalio.Model.RaltalioServiceRef.ReturnOAuthString GetAuthenticationLink(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/GetAuthenticationLink", ReplyAction="http://tempuri.org/ITwitterService/GetAuthenticationLinkResponse")]
        System.IAsyncResult BeginGetAuthenticationLink(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.ReturnOAuthString EndGetAuthenticationLink(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/GetAccessToken", ReplyAction="http://tempuri.org/ITwitterService/GetAccessTokenResponse")]
        Raltalio.Model.RaltalioServiceRef.ReturnOAuthString GetAccessToken(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/GetAccessToken", ReplyAction="http://tempuri.org/ITwitterService/GetAccessTokenResponse")]
        System.IAsyncResult BeginGetAccessToken(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.ReturnOAuthString EndGetAccessToken(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/ValidatePIN", ReplyAction="http://tempuri.org/ITwitterService/ValidatePINResponse")]
        Raltalio.Model.RaltalioServiceRef.ReturnOAuthString ValidatePIN(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string PIN);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/ValidatePIN", ReplyAction="http://tempuri.org/ITwitterService/ValidatePINResponse")]
        System.IAsyncResult BeginValidatePIN(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string PIN, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.ReturnOAuthString EndValidatePIN(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/IsTwitterOnline", ReplyAction="http://tempuri.org/ITwitterService/IsTwitterOnlineResponse")]
        bool IsTwitterOnline();
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/IsTwitterOnline", ReplyAction="http://tempuri.org/ITwitterService/IsTwitterOnlineResponse")]
        System.IAsyncResult BeginIsTwitterOnline(System.AsyncCallback callback, object asyncState);
        
        bool EndIsTwitterOnline(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/LookupByScreenNames", ReplyAction="http://tempuri.org/ITwitterService/LookupByScreenNamesResponse")]
        Raltalio.Model.RaltalioServiceRef.ReturnLookupScreenName LookupByScreenNames(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/LookupByScreenNames", ReplyAction="http://tempuri.org/ITwitterService/LookupByScreenNamesResponse")]
        System.IAsyncResult BeginLookupByScreenNames(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.ReturnLookupScreenName EndLookupByScreenNames(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/LookupByUserIds", ReplyAction="http://tempuri.org/ITwitterService/LookupByUserIdsResponse")]
        Raltalio.Model.RaltalioServiceRef.ReturnLookupUserId LookupByUserIds(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/LookupByUserIds", ReplyAction="http://tempuri.org/ITwitterService/LookupByUserIdsResponse")]
        System.IAsyncResult BeginLookupByUserIds(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.ReturnLookupUserId EndLookupByUserIds(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/LookupByScreenNamesArray", ReplyAction="http://tempuri.org/ITwitterService/LookupByScreenNamesArrayResponse")]
        Raltalio.Model.RaltalioServiceRef.ReturnLookupScreenName LookupByScreenNamesArray(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/LookupByScreenNamesArray", ReplyAction="http://tempuri.org/ITwitterService/LookupByScreenNamesArrayResponse")]
        System.IAsyncResult BeginLookupByScreenNamesArray(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.ReturnLookupScreenName EndLookupByScreenNamesArray(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/LookupByUserIdsArray", ReplyAction="http://tempuri.org/ITwitterService/LookupByUserIdsArrayResponse")]
        Raltalio.Model.RaltalioServiceRef.ReturnLookupUserId LookupByUserIdsArray(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/LookupByUserIdsArray", ReplyAction="http://tempuri.org/ITwitterService/LookupByUserIdsArrayResponse")]
        System.IAsyncResult BeginLookupByUserIdsArray(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.ReturnLookupUserId EndLookupByUserIdsArray(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/VerifyCredentials", ReplyAction="http://tempuri.org/ITwitterService/VerifyCredentialsResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterUser VerifyCredentials(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/VerifyCredentials", ReplyAction="http://tempuri.org/ITwitterService/VerifyCredentialsResponse")]
        System.IAsyncResult BeginVerifyCredentials(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterUser EndVerifyCredentials(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/UpdateProfileColors", ReplyAction="http://tempuri.org/ITwitterService/UpdateProfileColorsResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterUser UpdateProfileColors(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, Raltalio.Model.RaltalioServiceRef.Color profile_background_color, Raltalio.Model.RaltalioServiceRef.Color profile_text_color, Raltalio.Model.RaltalioServiceRef.Color profile_link_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_fill_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_border_color);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/UpdateProfileColors", ReplyAction="http://tempuri.org/ITwitterService/UpdateProfileColorsResponse")]
        System.IAsyncResult BeginUpdateProfileColors(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, Raltalio.Model.RaltalioServiceRef.Color profile_background_color, Raltalio.Model.RaltalioServiceRef.Color profile_text_color, Raltalio.Model.RaltalioServiceRef.Color profile_link_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_fill_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_border_color, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterUser EndUpdateProfileColors(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/UpdateProfile", ReplyAction="http://tempuri.org/ITwitterService/UpdateProfileResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterUser UpdateProfile(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string name, string url, string location, string description);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/UpdateProfile", ReplyAction="http://tempuri.org/ITwitterService/UpdateProfileResponse")]
        System.IAsyncResult BeginUpdateProfile(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string name, string url, string location, string description, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterUser EndUpdateProfile(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/ShowUserByScreenName", ReplyAction="http://tempuri.org/ITwitterService/ShowUserByScreenNameResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterUser ShowUserByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/ShowUserByScreenName", ReplyAction="http://tempuri.org/ITwitterService/ShowUserByScreenNameResponse")]
        System.IAsyncResult BeginShowUserByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterUser EndShowUserByScreenName(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/ShowUserByUserId", ReplyAction="http://tempuri.org/ITwitterService/ShowUserByUserIdResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterUser ShowUserByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/ShowUserByUserId", ReplyAction="http://tempuri.org/ITwitterService/ShowUserByUserIdResponse")]
        System.IAsyncResult BeginShowUserByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterUser EndShowUserByUserId(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/Tweet", ReplyAction="http://tempuri.org/ITwitterService/TweetResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterStatus Tweet(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string status_text);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/Tweet", ReplyAction="http://tempuri.org/ITwitterService/TweetResponse")]
        System.IAsyncResult BeginTweet(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string status_text, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterStatus EndTweet(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/GetTimelineByScreenName", ReplyAction="http://tempuri.org/ITwitterService/GetTimelineByScreenNameResponse")]
        System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> GetTimelineByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, byte count, string since_id, string max_id, string page);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/GetTimelineByScreenName", ReplyAction="http://tempuri.org/ITwitterService/GetTimelineByScreenNameResponse")]
        System.IAsyncResult BeginGetTimelineByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, byte count, string since_id, string max_id, string page, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> EndGetTimelineByScreenName(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/GetTimelineByUserId", ReplyAction="http://tempuri.org/ITwitterService/GetTimelineByUserIdResponse")]
        System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> GetTimelineByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, byte count, string since_id, string max_id, string page);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/GetTimelineByUserId", ReplyAction="http://tempuri.org/ITwitterService/GetTimelineByUserIdResponse")]
        System.IAsyncResult BeginGetTimelineByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, byte count, string since_id, string max_id, string page, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> EndGetTimelineByUserId(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/GetHomeTimeline", ReplyAction="http://tempuri.org/ITwitterService/GetHomeTimelineResponse")]
        System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> GetHomeTimeline(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, byte count, string since_id, string max_id, string page);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/GetHomeTimeline", ReplyAction="http://tempuri.org/ITwitterService/GetHomeTimelineResponse")]
        System.IAsyncResult BeginGetHomeTimeline(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, byte count, string since_id, string max_id, string page, System.AsyncCallback callback, object asyncState);
        
        System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> EndGetHomeTimeline(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/GetFollowingsIdsByScreenName", ReplyAction="http://tempuri.org/ITwitterService/GetFollowingsIdsByScreenNameResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterFollowingIds GetFollowingsIdsByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/GetFollowingsIdsByScreenName", ReplyAction="http://tempuri.org/ITwitterService/GetFollowingsIdsByScreenNameResponse")]
        System.IAsyncResult BeginGetFollowingsIdsByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterFollowingIds EndGetFollowingsIdsByScreenName(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/GetFollowingsIdsByUserId", ReplyAction="http://tempuri.org/ITwitterService/GetFollowingsIdsByUserIdResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterFollowingIds GetFollowingsIdsByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/GetFollowingsIdsByUserId", ReplyAction="http://tempuri.org/ITwitterService/GetFollowingsIdsByUserIdResponse")]
        System.IAsyncResult BeginGetFollowingsIdsByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterFollowingIds EndGetFollowingsIdsByUserId(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/GetFollowersIdsByScreenName", ReplyAction="http://tempuri.org/ITwitterService/GetFollowersIdsByScreenNameResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterFollowerIds GetFollowersIdsByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/GetFollowersIdsByScreenName", ReplyAction="http://tempuri.org/ITwitterService/GetFollowersIdsByScreenNameResponse")]
        System.IAsyncResult BeginGetFollowersIdsByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterFollowerIds EndGetFollowersIdsByScreenName(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/GetFollowersIdsByUserId", ReplyAction="http://tempuri.org/ITwitterService/GetFollowersIdsByUserIdResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterFollowerIds GetFollowersIdsByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/GetFollowersIdsByUserId", ReplyAction="http://tempuri.org/ITwitterService/GetFollowersIdsByUserIdResponse")]
        System.IAsyncResult BeginGetFollowersIdsByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterFollowerIds EndGetFollowersIdsByUserId(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/FollowByScreenName", ReplyAction="http://tempuri.org/ITwitterService/FollowByScreenNameResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterUser FollowByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/FollowByScreenName", ReplyAction="http://tempuri.org/ITwitterService/FollowByScreenNameResponse")]
        System.IAsyncResult BeginFollowByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterUser EndFollowByScreenName(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/FollowByUserId", ReplyAction="http://tempuri.org/ITwitterService/FollowByUserIdResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterUser FollowByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/FollowByUserId", ReplyAction="http://tempuri.org/ITwitterService/FollowByUserIdResponse")]
        System.IAsyncResult BeginFollowByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterUser EndFollowByUserId(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/UnFollowByScreenName", ReplyAction="http://tempuri.org/ITwitterService/UnFollowByScreenNameResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterUser UnFollowByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/UnFollowByScreenName", ReplyAction="http://tempuri.org/ITwitterService/UnFollowByScreenNameResponse")]
        System.IAsyncResult BeginUnFollowByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterUser EndUnFollowByScreenName(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITwitterService/UnFollowByUserId", ReplyAction="http://tempuri.org/ITwitterService/UnFollowByUserIdResponse")]
        Raltalio.Model.RaltalioServiceRef.TwitterUser UnFollowByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ITwitterService/UnFollowByUserId", ReplyAction="http://tempuri.org/ITwitterService/UnFollowByUserIdResponse")]
        System.IAsyncResult BeginUnFollowByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities, System.AsyncCallback callback, object asyncState);
        
        Raltalio.Model.RaltalioServiceRef.TwitterUser EndUnFollowByUserId(System.IAsyncResult result);
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="RaltalioServiceRef.IRaltalioUpdateService")]
    public interface IRaltalioUpdateService {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IRaltalioUpdateService/UpdateExec", ReplyAction="http://tempuri.org/IRaltalioUpdateService/UpdateExecResponse")]
        bool UpdateExec(string updater_path, string target_path);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IRaltalioUpdateService/UpdateExec", ReplyAction="http://tempuri.org/IRaltalioUpdateService/UpdateExecResponse")]
        System.IAsyncResult BeginUpdateExec(string updater_path, string target_path, System.AsyncCallback callback, object asyncState);
        
        bool EndUpdateExec(System.IAsyncResult result);
    }
}
