#pragma warning disable 1591

namespace Raltalio.Model.RaltalioServiceRef {
    
    
    /// <remarks/>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class TwitterServiceClient : System.ServiceModel.ClientBase<ITwitterService>, ITwitterService {
        
        private BeginOperationDelegate onBeginIsOnlineDelegate;
        
        private EndOperationDelegate onEndIsOnlineDelegate;
        
        private System.Threading.SendOrPostCallback onIsOnlineCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetAuthorizationLinkDelegate;
        
        private EndOperationDelegate onEndGetAuthorizationLinkDelegate;
        
        private System.Threading.SendOrPostCallback onGetAuthorizationLinkCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetAuthenticationLinkDelegate;
        
        private EndOperationDelegate onEndGetAuthenticationLinkDelegate;
        
        private System.Threading.SendOrPostCallback onGetAuthenticationLinkCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetAccessTokenDelegate;
        
        private EndOperationDelegate onEndGetAccessTokenDelegate;
        
        private System.Threading.SendOrPostCallback onGetAccessTokenCompletedDelegate;
        
        private BeginOperationDelegate onBeginValidatePINDelegate;
        
        private EndOperationDelegate onEndValidatePINDelegate;
        
        private System.Threading.SendOrPostCallback onValidatePINCompletedDelegate;
        
        private BeginOperationDelegate onBeginIsTwitterOnlineDelegate;
        
        private EndOperationDelegate onEndIsTwitterOnlineDelegate;
        
        private System.Threading.SendOrPostCallback onIsTwitterOnlineCompletedDelegate;
        
        private BeginOperationDelegate onBeginLookupByScreenNamesDelegate;
        
        private EndOperationDelegate onEndLookupByScreenNamesDelegate;
        
        private System.Threading.SendOrPostCallback onLookupByScreenNamesCompletedDelegate;
        
        private BeginOperationDelegate onBeginLookupByUserIdsDelegate;
        
        private EndOperationDelegate onEndLookupByUserIdsDelegate;
        
        private System.Threading.SendOrPostCallback onLookupByUserIdsCompletedDelegate;
        
        private BeginOperationDelegate onBeginLookupByScreenNamesArrayDelegate;
        
        private EndOperationDelegate onEndLookupByScreenNamesArrayDelegate;
        
        private System.Threading.SendOrPostCallback onLookupByScreenNamesArrayCompletedDelegate;
        
        private BeginOperationDelegate onBeginLookupByUserIdsArrayDelegate;
        
        private EndOperationDelegate onEndLookupByUserIdsArrayDelegate;
        
        private System.Threading.SendOrPostCallback onLookupByUserIdsArrayCompletedDelegate;
        
        private BeginOperationDelegate onBeginVerifyCredentialsDelegate;
        
        private EndOperationDelegate onEndVerifyCredentialsDelegate;
        
        private System.Threading.SendOrPostCallback onVerifyCredentialsCompletedDelegate;
        
        private BeginOperationDelegate onBeginUpdateProfileColorsDelegate;
        
        private EndOperationDelegate onEndUpdateProfileColorsDelegate;
        
        private System.Threading.SendOrPostCallback onUpdateProfileColorsCompletedDelegate;
        
        private BeginOperationDelegate onBeginUpdateProfileDelegate;
        
        private EndOperationDelegate onEndUpdateProfileDelegate;
        
        private System.Threading.SendOrPostCallback onUpdateProfileCompletedDelegate;
        
        private BeginOperationDelegate onBeginShowUserByScreenNameDelegate;
        
        private EndOperationDelegate onEndShowUserByScreenNameDelegate;
        
        private System.Threading.SendOrPostCallback onShowUserByScreenNameCompletedDelegate;
        
        private BeginOperationDelegate onBeginShowUserByUserIdDelegate;
        
        private EndOperationDelegate onEndShowUserByUserIdDelegate;
        
        private System.Threading.SendOrPostCallback onShowUserByUserIdCompletedDelegate;
        
        private BeginOperationDelegate onBeginTweetDelegate;
        
        private EndOperationDelegate onEndTweetDelegate;
        
        private System.Threading.SendOrPostCallback onTweetCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetTimelineByScreenNameDelegate;
        
        private EndOperationDelegate onEndGetTimelineByScreenNameDelegate;
        
        private System.Threading.SendOrPostCallback onGetTimelineByScreenNameCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetTimelineByUserIdDelegate;
        
        private EndOperationDelegate onEndGetTimelineByUserIdDelegate;
        
        private System.Threading.SendOrPostCallback onGetTimelineByUserIdCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetHomeTimelineDelegate;
        
        private EndOperationDelegate onEndGetHomeTimelineDelegate;
        
        private System.Threading.SendOrPostCallback onGetHomeTimelineCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetFollowingsIdsByScreenNameDelegate;
        
        private EndOperationDelegate onEndGetFollowingsIdsByScreenNameDelegate;
        
        private System.Threading.SendOrPostCallback onGetFollowingsIdsByScreenNameCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetFollowingsIdsByUserIdDelegate;
        
        private EndOperationDelegate onEndGetFollowingsIdsByUserIdDelegate;
        
        private System.Threading.SendOrPostCallback onGetFollowingsIdsByUserIdCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetFollowersIdsByScreenNameDelegate;
        
        private EndOperationDelegate onEndGetFollowersIdsByScreenNameDelegate;
        
        private System.Threading.SendOrPostCallback onGetFollowersIdsByScreenNameCompletedDelegate;
        
        private BeginOperationDelegate onBeginGetFollowersIdsByUserIdDelegate;
        
        private EndOperationDelegate onEndGetFollowersIdsByUserIdDelegate;
        
        private System.Threading.SendOrPostCallback onGetFollowersIdsByUserIdCompletedDelegate;
        
        private BeginOperationDelegate onBeginFollowByScreenNameDelegate;
        
        private EndOperationDelegate onEndFollowByScreenNameDelegate;
        
        private System.Threading.SendOrPostCallback onFollowByScreenNameCompletedDelegate;
        
        private BeginOperationDelegate onBeginFollowByUserIdDelegate;
        
        private EndOperationDelegate onEndFollowByUserIdDelegate;
        
        private System.Threading.SendOrPostCallback onFollowByUserIdCompletedDelegate;
        
        private BeginOperationDelegate onBeginUnFollowByScreenNameDelegate;
        
        private EndOperationDelegate onEndUnFollowByScreenNameDelegate;
        
        private System.Threading.SendOrPostCallback onUnFollowByScreenNameCompletedDelegate;
        
        private BeginOperationDelegate onBeginUnFollowByUserIdDelegate;
        
        private EndOperationDelegate onEndUnFollowByUserIdDelegate;
        
        private System.Threading.SendOrPostCallback onUnFollowByUserIdCompletedDelegate;
        
        /// <remarks/>
        public event System.EventHandler<IsOnlineCompletedEventArgs> IsOnlineCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetAuthorizationLinkCompletedEventArgs> GetAuthorizationLinkCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetAuthenticationLinkCompletedEventArgs> GetAuthenticationLinkCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetAccessTokenCompletedEventArgs> GetAccessTokenCompleted;
        
        /// <remarks/>
        public event System.EventHandler<ValidatePINCompletedEventArgs> ValidatePINCompleted;
        
        /// <remarks/>
        public event System.EventHandler<IsTwitterOnlineCompletedEventArgs> IsTwitterOnlineCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LookupByScreenNamesCompletedEventArgs> LookupByScreenNamesCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LookupByUserIdsCompletedEventArgs> LookupByUserIdsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LookupByScreenNamesArrayCompletedEventArgs> LookupByScreenNamesArrayCompleted;
        
        /// <remarks/>
        public event System.EventHandler<LookupByUserIdsArrayCompletedEventArgs> LookupByUserIdsArrayCompleted;
        
        /// <remarks/>
        public event System.EventHandler<VerifyCredentialsCompletedEventArgs> VerifyCredentialsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<UpdateProfileColorsCompletedEventArgs> UpdateProfileColorsCompleted;
        
        /// <remarks/>
        public event System.EventHandler<UpdateProfileCompletedEventArgs> UpdateProfileCompleted;
        
        /// <remarks/>
        public event System.EventHandler<ShowUserByScreenNameCompletedEventArgs> ShowUserByScreenNameCompleted;
        
        /// <remarks/>
        public event System.EventHandler<ShowUserByUserIdCompletedEventArgs> ShowUserByUserIdCompleted;
        
        /// <remarks/>
        public event System.EventHandler<TweetCompletedEventArgs> TweetCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetTimelineByScreenNameCompletedEventArgs> GetTimelineByScreenNameCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetTimelineByUserIdCompletedEventArgs> GetTimelineByUserIdCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetHomeTimelineCompletedEventArgs> GetHomeTimelineCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetFollowingsIdsByScreenNameCompletedEventArgs> GetFollowingsIdsByScreenNameCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetFollowingsIdsByUserIdCompletedEventArgs> GetFollowingsIdsByUserIdCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetFollowersIdsByScreenNameCompletedEventArgs> GetFollowersIdsByScreenNameCompleted;
        
        /// <remarks/>
        public event System.EventHandler<GetFollowersIdsByUserIdCompletedEventArgs> GetFollowersIdsByUserIdCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FollowByScreenNameCompletedEventArgs> FollowByScreenNameCompleted;
        
        /// <remarks/>
        public event System.EventHandler<FollowByUserIdCompletedEventArgs> FollowByUserIdCompleted;
        
        /// <remarks/>
        public event System.EventHandler<UnFollowByScreenNameCompletedEventArgs> UnFollowByScreenNameCompleted;
        
        /// <remarks/>
        public event System.EventHandler<UnFollowByUserIdCompletedEventArgs> UnFollowByUserIdCompleted;
        
        /// <remarks/>
        public TwitterServiceClient() {
        }
        
        /// <remarks/>
        public TwitterServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        /// <remarks/>
        public TwitterServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <remarks/>
        public TwitterServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <remarks/>
        public TwitterServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        /// <remarks/>
        public bool IsOnline() {
            return base.Channel.IsOnline();
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginIsOnline(System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginIsOnline(callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public bool EndIsOnline(System.IAsyncResult result) {
            return base.Channel.EndIsOnline(result);
        }
        
        private System.IAsyncResult OnBeginIsOnline(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return this.BeginIsOnline(callback, asyncState);
        }
        
        private object[] OnEndIsOnline(System.IAsyncResult result) {
            bool retVal = this.EndIsOnline(result);
            return new object[] {
                    retVal};
        }
        
        private void OnIsOnlineCompleted(object state) {
            if ((this.IsOnlineCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.IsOnlineCompleted(this, new IsOnlineCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void IsOnlineAsync() {
            this.IsOnlineAsync(null);
        }
        
        /// <remarks/>
        public void IsOnlineAsync(object userState) {
            if ((this.onBeginIsOnlineDelegate == null)) {
                this.onBeginIsOnlineDelegate = new BeginOperationDelegate(this.OnBeginIsOnline);
            }
            if ((this.onEndIsOnlineDelegate == null)) {
                this.onEndIsOnlineDelegate = new EndOperationDelegate(this.OnEndIsOnline);
            }
            if ((this.onIsOnlineCompletedDelegate == null)) {
                this.onIsOnlineCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnIsOnlineCompleted);
            }
            base.InvokeAsync(this.onBeginIsOnlineDelegate, null, this.onEndIsOnlineDelegate, this.onIsOnlineCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.ReturnOAuthString GetAuthorizationLink(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred) {
            return base.Channel.GetAuthorizationLink(oauth_cred);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetAuthorizationLink(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAuthorizationLink(oauth_cred, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.ReturnOAuthString EndGetAuthorizationLink(System.IAsyncResult result) {
            return base.Channel.EndGetAuthorizationLink(result);
        }
        
        private System.IAsyncResult OnBeginGetAuthorizationLink(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            return this.BeginGetAuthorizationLink(oauth_cred, callback, asyncState);
        }
        
        private object[] OnEndGetAuthorizationLink(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.ReturnOAuthString retVal = this.EndGetAuthorizationLink(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetAuthorizationLinkCompleted(object state) {
            if ((this.GetAuthorizationLinkCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetAuthorizationLinkCompleted(this, new GetAuthorizationLinkCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetAuthorizationLinkAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred) {
            this.GetAuthorizationLinkAsync(oauth_cred, null);
        }
        
        /// <remarks/>
        public void GetAuthorizationLinkAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, object userState) {
            if ((this.onBeginGetAuthorizationLinkDelegate == null)) {
                this.onBeginGetAuthorizationLinkDelegate = new BeginOperationDelegate(this.OnBeginGetAuthorizationLink);
            }
            if ((this.onEndGetAuthorizationLinkDelegate == null)) {
                this.onEndGetAuthorizationLinkDelegate = new EndOperationDelegate(this.OnEndGetAuthorizationLink);
            }
            if ((this.onGetAuthorizationLinkCompletedDelegate == null)) {
                this.onGetAuthorizationLinkCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAuthorizationLinkCompleted);
            }
            base.InvokeAsync(this.onBeginGetAuthorizationLinkDelegate, new object[] {
                        oauth_cred}, this.onEndGetAuthorizationLinkDelegate, this.onGetAuthorizationLinkCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.ReturnOAuthString GetAuthenticationLink(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred) {
            return base.Channel.GetAuthenticationLink(oauth_cred);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetAuthenticationLink(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAuthenticationLink(oauth_cred, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.ReturnOAuthString EndGetAuthenticationLink(System.IAsyncResult result) {
            return base.Channel.EndGetAuthenticationLink(result);
        }
        
        private System.IAsyncResult OnBeginGetAuthenticationLink(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            return this.BeginGetAuthenticationLink(oauth_cred, callback, asyncState);
        }
        
        private object[] OnEndGetAuthenticationLink(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.ReturnOAuthString retVal = this.EndGetAuthenticationLink(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetAuthenticationLinkCompleted(object state) {
            if ((this.GetAuthenticationLinkCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetAuthenticationLinkCompleted(this, new GetAuthenticationLinkCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetAuthenticationLinkAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred) {
            this.GetAuthenticationLinkAsync(oauth_cred, null);
        }
        
        /// <remarks/>
        public void GetAuthenticationLinkAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, object userState) {
            if ((this.onBeginGetAuthenticationLinkDelegate == null)) {
                this.onBeginGetAuthenticationLinkDelegate = new BeginOperationDelegate(this.OnBeginGetAuthenticationLink);
            }
            if ((this.onEndGetAuthenticationLinkDelegate == null)) {
                this.onEndGetAuthenticationLinkDelegate = new EndOperationDelegate(this.OnEndGetAuthenticationLink);
            }
            if ((this.onGetAuthenticationLinkCompletedDelegate == null)) {
                this.onGetAuthenticationLinkCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAuthenticationLinkCompleted);
            }
            base.InvokeAsync(this.onBeginGetAuthenticationLinkDelegate, new object[] {
                        oauth_cred}, this.onEndGetAuthenticationLinkDelegate, this.onGetAuthenticationLinkCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.ReturnOAuthString GetAccessToken(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred) {
            return base.Channel.GetAccessToken(oauth_cred);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetAccessToken(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAccessToken(oauth_cred, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.ReturnOAuthString EndGetAccessToken(System.IAsyncResult result) {
            return base.Channel.EndGetAccessToken(result);
        }
        
        private System.IAsyncResult OnBeginGetAccessToken(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            return this.BeginGetAccessToken(oauth_cred, callback, asyncState);
        }
        
        private object[] OnEndGetAccessToken(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.ReturnOAuthString retVal = this.EndGetAccessToken(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetAccessTokenCompleted(object state) {
            if ((this.GetAccessTokenCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetAccessTokenCompleted(this, new GetAccessTokenCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetAccessTokenAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred) {
            this.GetAccessTokenAsync(oauth_cred, null);
        }
        
        /// <remarks/>
        public void GetAccessTokenAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, object userState) {
            if ((this.onBeginGetAccessTokenDelegate == null)) {
                this.onBeginGetAccessTokenDelegate = new BeginOperationDelegate(this.OnBeginGetAccessToken);
            }
            if ((this.onEndGetAccessTokenDelegate == null)) {
                this.onEndGetAccessTokenDelegate = new EndOperationDelegate(this.OnEndGetAccessToken);
            }
            if ((this.onGetAccessTokenCompletedDelegate == null)) {
                this.onGetAccessTokenCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAccessTokenCompleted);
            }
            base.InvokeAsync(this.onBeginGetAccessTokenDelegate, new object[] {
                        oauth_cred}, this.onEndGetAccessTokenDelegate, this.onGetAccessTokenCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.ReturnOAuthString ValidatePIN(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string PIN) {
            return base.Channel.ValidatePIN(oauth_cred, PIN);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginValidatePIN(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string PIN, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginValidatePIN(oauth_cred, PIN, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.ReturnOAuthString EndValidatePIN(System.IAsyncResult result) {
            return base.Channel.EndValidatePIN(result);
        }
        
        private System.IAsyncResult OnBeginValidatePIN(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            string PIN = ((string)(inValues[1]));
            return this.BeginValidatePIN(oauth_cred, PIN, callback, asyncState);
        }
        
        private object[] OnEndValidatePIN(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.ReturnOAuthString retVal = this.EndValidatePIN(result);
            return new object[] {
                    retVal};
        }
        
        private void OnValidatePINCompleted(object state) {
            if ((this.ValidatePINCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ValidatePINCompleted(this, new ValidatePINCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void ValidatePINAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string PIN) {
            this.ValidatePINAsync(oauth_cred, PIN, null);
        }
        
        /// <remarks/>
        public void ValidatePINAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string PIN, object userState) {
            if ((this.onBeginValidatePINDelegate == null)) {
                this.onBeginValidatePINDelegate = new BeginOperationDelegate(this.OnBeginValidatePIN);
            }
            if ((this.onEndValidatePINDelegate == null)) {
                this.onEndValidatePINDelegate = new EndOperationDelegate(this.OnEndValidatePIN);
            }
            if ((this.onValidatePINCompletedDelegate == null)) {
                this.onValidatePINCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnValidatePINCompleted);
            }
            base.InvokeAsync(this.onBeginValidatePINDelegate, new object[] {
                        oauth_cred,
                        PIN}, this.onEndValidatePINDelegate, this.onValidatePINCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public bool IsTwitterOnline() {
            return base.Channel.IsTwitterOnline();
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginIsTwitterOnline(System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginIsTwitterOnline(callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public bool EndIsTwitterOnline(System.IAsyncResult result) {
            return base.Channel.EndIsTwitterOnline(result);
        }
        
        private System.IAsyncResult OnBeginIsTwitterOnline(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return this.BeginIsTwitterOnline(callback, asyncState);
        }
        
        private object[] OnEndIsTwitterOnline(System.IAsyncResult result) {
            bool retVal = this.EndIsTwitterOnline(result);
            return new object[] {
                    retVal};
        }
        
        private void OnIsTwitterOnlineCompleted(object state) {
            if ((this.IsTwitterOnlineCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.IsTwitterOnlineCompleted(this, new IsTwitterOnlineCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void IsTwitterOnlineAsync() {
            this.IsTwitterOnlineAsync(null);
        }
        
        /// <remarks/>
        public void IsTwitterOnlineAsync(object userState) {
            if ((this.onBeginIsTwitterOnlineDelegate == null)) {
                this.onBeginIsTwitterOnlineDelegate = new BeginOperationDelegate(this.OnBeginIsTwitterOnline);
            }
            if ((this.onEndIsTwitterOnlineDelegate == null)) {
                this.onEndIsTwitterOnlineDelegate = new EndOperationDelegate(this.OnEndIsTwitterOnline);
            }
            if ((this.onIsTwitterOnlineCompletedDelegate == null)) {
                this.onIsTwitterOnlineCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnIsTwitterOnlineCompleted);
            }
            base.InvokeAsync(this.onBeginIsTwitterOnlineDelegate, null, this.onEndIsTwitterOnlineDelegate, this.onIsTwitterOnlineCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.ReturnLookupScreenName LookupByScreenNames(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list) {
            return base.Channel.LookupByScreenNames(oauth_cred, list);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginLookupByScreenNames(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginLookupByScreenNames(oauth_cred, list, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.ReturnLookupScreenName EndLookupByScreenNames(System.IAsyncResult result) {
            return base.Channel.EndLookupByScreenNames(result);
        }
        
        private System.IAsyncResult OnBeginLookupByScreenNames(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            System.Collections.Generic.List<string> list = ((System.Collections.Generic.List<string>)(inValues[1]));
            return this.BeginLookupByScreenNames(oauth_cred, list, callback, asyncState);
        }
        
        private object[] OnEndLookupByScreenNames(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.ReturnLookupScreenName retVal = this.EndLookupByScreenNames(result);
            return new object[] {
                    retVal};
        }
        
        private void OnLookupByScreenNamesCompleted(object state) {
            if ((this.LookupByScreenNamesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.LookupByScreenNamesCompleted(this, new LookupByScreenNamesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void LookupByScreenNamesAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list) {
            this.LookupByScreenNamesAsync(oauth_cred, list, null);
        }
        
        /// <remarks/>
        public void LookupByScreenNamesAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list, object userState) {
            if ((this.onBeginLookupByScreenNamesDelegate == null)) {
                this.onBeginLookupByScreenNamesDelegate = new BeginOperationDelegate(this.OnBeginLookupByScreenNames);
            }
            if ((this.onEndLookupByScreenNamesDelegate == null)) {
                this.onEndLookupByScreenNamesDelegate = new EndOperationDelegate(this.OnEndLookupByScreenNames);
            }
            if ((this.onLookupByScreenNamesCompletedDelegate == null)) {
                this.onLookupByScreenNamesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnLookupByScreenNamesCompleted);
            }
            base.InvokeAsync(this.onBeginLookupByScreenNamesDelegate, new object[] {
                        oauth_cred,
                        list}, this.onEndLookupByScreenNamesDelegate, this.onLookupByScreenNamesCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.ReturnLookupUserId LookupByUserIds(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list) {
            return base.Channel.LookupByUserIds(oauth_cred, list);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginLookupByUserIds(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginLookupByUserIds(oauth_cred, list, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.ReturnLookupUserId EndLookupByUserIds(System.IAsyncResult result) {
            return base.Channel.EndLookupByUserIds(result);
        }
        
        private System.IAsyncResult OnBeginLookupByUserIds(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            System.Collections.Generic.List<long> list = ((System.Collections.Generic.List<long>)(inValues[1]));
            return this.BeginLookupByUserIds(oauth_cred, list, callback, asyncState);
        }
        
        private object[] OnEndLookupByUserIds(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.ReturnLookupUserId retVal = this.EndLookupByUserIds(result);
            return new object[] {
                    retVal};
        }
        
        private void OnLookupByUserIdsCompleted(object state) {
            if ((this.LookupByUserIdsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.LookupByUserIdsCompleted(this, new LookupByUserIdsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void LookupByUserIdsAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list) {
            this.LookupByUserIdsAsync(oauth_cred, list, null);
        }
        
        /// <remarks/>
        public void LookupByUserIdsAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list, object userState) {
            if ((this.onBeginLookupByUserIdsDelegate == null)) {
                this.onBeginLookupByUserIdsDelegate = new BeginOperationDelegate(this.OnBeginLookupByUserIds);
            }
            if ((this.onEndLookupByUserIdsDelegate == null)) {
                this.onEndLookupByUserIdsDelegate = new EndOperationDelegate(this.OnEndLookupByUserIds);
            }
            if ((this.onLookupByUserIdsCompletedDelegate == null)) {
                this.onLookupByUserIdsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnLookupByUserIdsCompleted);
            }
            base.InvokeAsync(this.onBeginLookupByUserIdsDelegate, new object[] {
                        oauth_cred,
                        list}, this.onEndLookupByUserIdsDelegate, this.onLookupByUserIdsCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.ReturnLookupScreenName LookupByScreenNamesArray(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list) {
            return base.Channel.LookupByScreenNamesArray(oauth_cred, list);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginLookupByScreenNamesArray(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginLookupByScreenNamesArray(oauth_cred, list, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.ReturnLookupScreenName EndLookupByScreenNamesArray(System.IAsyncResult result) {
            return base.Channel.EndLookupByScreenNamesArray(result);
        }
        
        private System.IAsyncResult OnBeginLookupByScreenNamesArray(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            System.Collections.Generic.List<string> list = ((System.Collections.Generic.List<string>)(inValues[1]));
            return this.BeginLookupByScreenNamesArray(oauth_cred, list, callback, asyncState);
        }
        
        private object[] OnEndLookupByScreenNamesArray(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.ReturnLookupScreenName retVal = this.EndLookupByScreenNamesArray(result);
            return new object[] {
                    retVal};
        }
        
        private void OnLookupByScreenNamesArrayCompleted(object state) {
            if ((this.LookupByScreenNamesArrayCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.LookupByScreenNamesArrayCompleted(this, new LookupByScreenNamesArrayCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void LookupByScreenNamesArrayAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list) {
            this.LookupByScreenNamesArrayAsync(oauth_cred, list, null);
        }
        
        /// <remarks/>
        public void LookupByScreenNamesArrayAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<string> list, object userState) {
            if ((this.onBeginLookupByScreenNamesArrayDelegate == null)) {
                this.onBeginLookupByScreenNamesArrayDelegate = new BeginOperationDelegate(this.OnBeginLookupByScreenNamesArray);
            }
            if ((this.onEndLookupByScreenNamesArrayDelegate == null)) {
                this.onEndLookupByScreenNamesArrayDelegate = new EndOperationDelegate(this.OnEndLookupByScreenNamesArray);
            }
            if ((this.onLookupByScreenNamesArrayCompletedDelegate == null)) {
                this.onLookupByScreenNamesArrayCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnLookupByScreenNamesArrayCompleted);
            }
            base.InvokeAsync(this.onBeginLookupByScreenNamesArrayDelegate, new object[] {
                        oauth_cred,
                        list}, this.onEndLookupByScreenNamesArrayDelegate, this.onLookupByScreenNamesArrayCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.ReturnLookupUserId LookupByUserIdsArray(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list) {
            return base.Channel.LookupByUserIdsArray(oauth_cred, list);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginLookupByUserIdsArray(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginLookupByUserIdsArray(oauth_cred, list, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.ReturnLookupUserId EndLookupByUserIdsArray(System.IAsyncResult result) {
            return base.Channel.EndLookupByUserIdsArray(result);
        }
        
        private System.IAsyncResult OnBeginLookupByUserIdsArray(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            System.Collections.Generic.List<long> list = ((System.Collections.Generic.List<long>)(inValues[1]));
            return this.BeginLookupByUserIdsArray(oauth_cred, list, callback, asyncState);
        }
        
        private object[] OnEndLookupByUserIdsArray(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.ReturnLookupUserId retVal = this.EndLookupByUserIdsArray(result);
            return new object[] {
                    retVal};
        }
        
        private void OnLookupByUserIdsArrayCompleted(object state) {
            if ((this.LookupByUserIdsArrayCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.LookupByUserIdsArrayCompleted(this, new LookupByUserIdsArrayCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void LookupByUserIdsArrayAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list) {
            this.LookupByUserIdsArrayAsync(oauth_cred, list, null);
        }
        
        /// <remarks/>
        public void LookupByUserIdsArrayAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.Collections.Generic.List<long> list, object userState) {
            if ((this.onBeginLookupByUserIdsArrayDelegate == null)) {
                this.onBeginLookupByUserIdsArrayDelegate = new BeginOperationDelegate(this.OnBeginLookupByUserIdsArray);
            }
            if ((this.onEndLookupByUserIdsArrayDelegate == null)) {
                this.onEndLookupByUserIdsArrayDelegate = new EndOperationDelegate(this.OnEndLookupByUserIdsArray);
            }
            if ((this.onLookupByUserIdsArrayCompletedDelegate == null)) {
                this.onLookupByUserIdsArrayCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnLookupByUserIdsArrayCompleted);
            }
            base.InvokeAsync(this.onBeginLookupByUserIdsArrayDelegate, new object[] {
                        oauth_cred,
                        list}, this.onEndLookupByUserIdsArrayDelegate, this.onLookupByUserIdsArrayCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterUser VerifyCredentials(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred) {
            return base.Channel.VerifyCredentials(oauth_cred);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginVerifyCredentials(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginVerifyCredentials(oauth_cred, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterUser EndVerifyCredentials(System.IAsyncResult result) {
            return base.Channel.EndVerifyCredentials(result);
        }
        
        private System.IAsyncResult OnBeginVerifyCredentials(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            return this.BeginVerifyCredentials(oauth_cred, callback, asyncState);
        }
        
        private object[] OnEndVerifyCredentials(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterUser retVal = this.EndVerifyCredentials(result);
            return new object[] {
                    retVal};
        }
        
        private void OnVerifyCredentialsCompleted(object state) {
            if ((this.VerifyCredentialsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.VerifyCredentialsCompleted(this, new VerifyCredentialsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void VerifyCredentialsAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred) {
            this.VerifyCredentialsAsync(oauth_cred, null);
        }
        
        /// <remarks/>
        public void VerifyCredentialsAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, object userState) {
            if ((this.onBeginVerifyCredentialsDelegate == null)) {
                this.onBeginVerifyCredentialsDelegate = new BeginOperationDelegate(this.OnBeginVerifyCredentials);
            }
            if ((this.onEndVerifyCredentialsDelegate == null)) {
                this.onEndVerifyCredentialsDelegate = new EndOperationDelegate(this.OnEndVerifyCredentials);
            }
            if ((this.onVerifyCredentialsCompletedDelegate == null)) {
                this.onVerifyCredentialsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnVerifyCredentialsCompleted);
            }
            base.InvokeAsync(this.onBeginVerifyCredentialsDelegate, new object[] {
                        oauth_cred}, this.onEndVerifyCredentialsDelegate, this.onVerifyCredentialsCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterUser UpdateProfileColors(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, Raltalio.Model.RaltalioServiceRef.Color profile_background_color, Raltalio.Model.RaltalioServiceRef.Color profile_text_color, Raltalio.Model.RaltalioServiceRef.Color profile_link_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_fill_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_border_color) {
            return base.Channel.UpdateProfileColors(oauth_cred, profile_background_color, profile_text_color, profile_link_color, profile_sidebar_fill_color, profile_sidebar_border_color);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginUpdateProfileColors(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, Raltalio.Model.RaltalioServiceRef.Color profile_background_color, Raltalio.Model.RaltalioServiceRef.Color profile_text_color, Raltalio.Model.RaltalioServiceRef.Color profile_link_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_fill_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_border_color, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUpdateProfileColors(oauth_cred, profile_background_color, profile_text_color, profile_link_color, profile_sidebar_fill_color, profile_sidebar_border_color, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterUser EndUpdateProfileColors(System.IAsyncResult result) {
            return base.Channel.EndUpdateProfileColors(result);
        }
        
        private System.IAsyncResult OnBeginUpdateProfileColors(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            Raltalio.Model.RaltalioServiceRef.Color profile_background_color = ((Raltalio.Model.RaltalioServiceRef.Color)(inValues[1]));
            Raltalio.Model.RaltalioServiceRef.Color profile_text_color = ((Raltalio.Model.RaltalioServiceRef.Color)(inValues[2]));
            Raltalio.Model.RaltalioServiceRef.Color profile_link_color = ((Raltalio.Model.RaltalioServiceRef.Color)(inValues[3]));
            Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_fill_color = ((Raltalio.Model.RaltalioServiceRef.Color)(inValues[4]));
            Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_border_color = ((Raltalio.Model.RaltalioServiceRef.Color)(inValues[5]));
            return this.BeginUpdateProfileColors(oauth_cred, profile_background_color, profile_text_color, profile_link_color, profile_sidebar_fill_color, profile_sidebar_border_color, callback, asyncState);
        }
        
        private object[] OnEndUpdateProfileColors(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterUser retVal = this.EndUpdateProfileColors(result);
            return new object[] {
                    retVal};
        }
        
        private void OnUpdateProfileColorsCompleted(object state) {
            if ((this.UpdateProfileColorsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.UpdateProfileColorsCompleted(this, new UpdateProfileColorsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void UpdateProfileColorsAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, Raltalio.Model.RaltalioServiceRef.Color profile_background_color, Raltalio.Model.RaltalioServiceRef.Color profile_text_color, Raltalio.Model.RaltalioServiceRef.Color profile_link_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_fill_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_border_color) {
            this.UpdateProfileColorsAsync(oauth_cred, profile_background_color, profile_text_color, profile_link_color, profile_sidebar_fill_color, profile_sidebar_border_color, null);
        }
        
        /// <remarks/>
        public void UpdateProfileColorsAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, Raltalio.Model.RaltalioServiceRef.Color profile_background_color, Raltalio.Model.RaltalioServiceRef.Color profile_text_color, Raltalio.Model.RaltalioServiceRef.Color profile_link_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_fill_color, Raltalio.Model.RaltalioServiceRef.Color profile_sidebar_border_color, object userState) {
            if ((this.onBeginUpdateProfileColorsDelegate == null)) {
                this.onBeginUpdateProfileColorsDelegate = new BeginOperationDelegate(this.OnBeginUpdateProfileColors);
            }
            if ((this.onEndUpdateProfileColorsDelegate == null)) {
                this.onEndUpdateProfileColorsDelegate = new EndOperationDelegate(this.OnEndUpdateProfileColors);
            }
            if ((this.onUpdateProfileColorsCompletedDelegate == null)) {
                this.onUpdateProfileColorsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUpdateProfileColorsCompleted);
            }
            base.InvokeAsync(this.onBeginUpdateProfileColorsDelegate, new object[] {
                        oauth_cred,
                        profile_background_color,
                        profile_text_color,
                        profile_link_color,
                        profile_sidebar_fill_color,
                        profile_sidebar_border_color}, this.onEndUpdateProfileColorsDelegate, this.onUpdateProfileColorsCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterUser UpdateProfile(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string name, string url, string location, string description) {
            return base.Channel.UpdateProfile(oauth_cred, name, url, location, description);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginUpdateProfile(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string name, string url, string location, string description, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUpdateProfile(oauth_cred, name, url, location, description, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterUser EndUpdateProfile(System.IAsyncResult result) {
            return base.Channel.EndUpdateProfile(result);
        }
        
        private System.IAsyncResult OnBeginUpdateProfile(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            string name = ((string)(inValues[1]));
            string url = ((string)(inValues[2]));
            string location = ((string)(inValues[3]));
            string description = ((string)(inValues[4]));
            return this.BeginUpdateProfile(oauth_cred, name, url, location, description, callback, asyncState);
        }
        
        private object[] OnEndUpdateProfile(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterUser retVal = this.EndUpdateProfile(result);
            return new object[] {
                    retVal};
        }
        
        private void OnUpdateProfileCompleted(object state) {
            if ((this.UpdateProfileCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.UpdateProfileCompleted(this, new UpdateProfileCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void UpdateProfileAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string name, string url, string location, string description) {
            this.UpdateProfileAsync(oauth_cred, name, url, location, description, null);
        }
        
        /// <remarks/>
        public void UpdateProfileAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string name, string url, string location, string description, object userState) {
            if ((this.onBeginUpdateProfileDelegate == null)) {
                this.onBeginUpdateProfileDelegate = new BeginOperationDelegate(this.OnBeginUpdateProfile);
            }
            if ((this.onEndUpdateProfileDelegate == null)) {
                this.onEndUpdateProfileDelegate = new EndOperationDelegate(this.OnEndUpdateProfile);
            }
            if ((this.onUpdateProfileCompletedDelegate == null)) {
                this.onUpdateProfileCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUpdateProfileCompleted);
            }
            base.InvokeAsync(this.onBeginUpdateProfileDelegate, new object[] {
                        oauth_cred,
                        name,
                        url,
                        location,
                        description}, this.onEndUpdateProfileDelegate, this.onUpdateProfileCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterUser ShowUserByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name) {
            return base.Channel.ShowUserByScreenName(oauth_cred, screen_name);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginShowUserByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginShowUserByScreenName(oauth_cred, screen_name, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterUser EndShowUserByScreenName(System.IAsyncResult result) {
            return base.Channel.EndShowUserByScreenName(result);
        }
        
        private System.IAsyncResult OnBeginShowUserByScreenName(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            string screen_name = ((string)(inValues[1]));
            return this.BeginShowUserByScreenName(oauth_cred, screen_name, callback, asyncState);
        }
        
        private object[] OnEndShowUserByScreenName(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterUser retVal = this.EndShowUserByScreenName(result);
            return new object[] {
                    retVal};
        }
        
        private void OnShowUserByScreenNameCompleted(object state) {
            if ((this.ShowUserByScreenNameCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ShowUserByScreenNameCompleted(this, new ShowUserByScreenNameCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void ShowUserByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name) {
            this.ShowUserByScreenNameAsync(oauth_cred, screen_name, null);
        }
        
        /// <remarks/>
        public void ShowUserByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, object userState) {
            if ((this.onBeginShowUserByScreenNameDelegate == null)) {
                this.onBeginShowUserByScreenNameDelegate = new BeginOperationDelegate(this.OnBeginShowUserByScreenName);
            }
            if ((this.onEndShowUserByScreenNameDelegate == null)) {
                this.onEndShowUserByScreenNameDelegate = new EndOperationDelegate(this.OnEndShowUserByScreenName);
            }
            if ((this.onShowUserByScreenNameCompletedDelegate == null)) {
                this.onShowUserByScreenNameCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnShowUserByScreenNameCompleted);
            }
            base.InvokeAsync(this.onBeginShowUserByScreenNameDelegate, new object[] {
                        oauth_cred,
                        screen_name}, this.onEndShowUserByScreenNameDelegate, this.onShowUserByScreenNameCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterUser ShowUserByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id) {
            return base.Channel.ShowUserByUserId(oauth_cred, user_id);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginShowUserByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginShowUserByUserId(oauth_cred, user_id, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterUser EndShowUserByUserId(System.IAsyncResult result) {
            return base.Channel.EndShowUserByUserId(result);
        }
        
        private System.IAsyncResult OnBeginShowUserByUserId(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            long user_id = ((long)(inValues[1]));
            return this.BeginShowUserByUserId(oauth_cred, user_id, callback, asyncState);
        }
        
        private object[] OnEndShowUserByUserId(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterUser retVal = this.EndShowUserByUserId(result);
            return new object[] {
                    retVal};
        }
        
        private void OnShowUserByUserIdCompleted(object state) {
            if ((this.ShowUserByUserIdCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ShowUserByUserIdCompleted(this, new ShowUserByUserIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void ShowUserByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id) {
            this.ShowUserByUserIdAsync(oauth_cred, user_id, null);
        }
        
        /// <remarks/>
        public void ShowUserByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, object userState) {
            if ((this.onBeginShowUserByUserIdDelegate == null)) {
                this.onBeginShowUserByUserIdDelegate = new BeginOperationDelegate(this.OnBeginShowUserByUserId);
            }
            if ((this.onEndShowUserByUserIdDelegate == null)) {
                this.onEndShowUserByUserIdDelegate = new EndOperationDelegate(this.OnEndShowUserByUserId);
            }
            if ((this.onShowUserByUserIdCompletedDelegate == null)) {
                this.onShowUserByUserIdCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnShowUserByUserIdCompleted);
            }
            base.InvokeAsync(this.onBeginShowUserByUserIdDelegate, new object[] {
                        oauth_cred,
                        user_id}, this.onEndShowUserByUserIdDelegate, this.onShowUserByUserIdCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterStatus Tweet(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string status_text) {
            return base.Channel.Tweet(oauth_cred, status_text);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginTweet(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string status_text, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginTweet(oauth_cred, status_text, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterStatus EndTweet(System.IAsyncResult result) {
            return base.Channel.EndTweet(result);
        }
        
        private System.IAsyncResult OnBeginTweet(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            string status_text = ((string)(inValues[1]));
            return this.BeginTweet(oauth_cred, status_text, callback, asyncState);
        }
        
        private object[] OnEndTweet(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterStatus retVal = this.EndTweet(result);
            return new object[] {
                    retVal};
        }
        
        private void OnTweetCompleted(object state) {
            if ((this.TweetCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.TweetCompleted(this, new TweetCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void TweetAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string status_text) {
            this.TweetAsync(oauth_cred, status_text, null);
        }
        
        /// <remarks/>
        public void TweetAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string status_text, object userState) {
            if ((this.onBeginTweetDelegate == null)) {
                this.onBeginTweetDelegate = new BeginOperationDelegate(this.OnBeginTweet);
            }
            if ((this.onEndTweetDelegate == null)) {
                this.onEndTweetDelegate = new EndOperationDelegate(this.OnEndTweet);
            }
            if ((this.onTweetCompletedDelegate == null)) {
                this.onTweetCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnTweetCompleted);
            }
            base.InvokeAsync(this.onBeginTweetDelegate, new object[] {
                        oauth_cred,
                        status_text}, this.onEndTweetDelegate, this.onTweetCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> GetTimelineByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, byte count, string since_id, string max_id, string page) {
            return base.Channel.GetTimelineByScreenName(oauth_cred, screen_name, count, since_id, max_id, page);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetTimelineByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, byte count, string since_id, string max_id, string page, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTimelineByScreenName(oauth_cred, screen_name, count, since_id, max_id, page, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> EndGetTimelineByScreenName(System.IAsyncResult result) {
            return base.Channel.EndGetTimelineByScreenName(result);
        }
        
        private System.IAsyncResult OnBeginGetTimelineByScreenName(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            string screen_name = ((string)(inValues[1]));
            byte count = ((byte)(inValues[2]));
            string since_id = ((string)(inValues[3]));
            string max_id = ((string)(inValues[4]));
            string page = ((string)(inValues[5]));
            return this.BeginGetTimelineByScreenName(oauth_cred, screen_name, count, since_id, max_id, page, callback, asyncState);
        }
        
        private object[] OnEndGetTimelineByScreenName(System.IAsyncResult result) {
            System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> retVal = this.EndGetTimelineByScreenName(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetTimelineByScreenNameCompleted(object state) {
            if ((this.GetTimelineByScreenNameCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetTimelineByScreenNameCompleted(this, new GetTimelineByScreenNameCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetTimelineByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, byte count, string since_id, string max_id, string page) {
            this.GetTimelineByScreenNameAsync(oauth_cred, screen_name, count, since_id, max_id, page, null);
        }
        
        /// <remarks/>
        public void GetTimelineByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, byte count, string since_id, string max_id, string page, object userState) {
            if ((this.onBeginGetTimelineByScreenNameDelegate == null)) {
                this.onBeginGetTimelineByScreenNameDelegate = new BeginOperationDelegate(this.OnBeginGetTimelineByScreenName);
            }
            if ((this.onEndGetTimelineByScreenNameDelegate == null)) {
                this.onEndGetTimelineByScreenNameDelegate = new EndOperationDelegate(this.OnEndGetTimelineByScreenName);
            }
            if ((this.onGetTimelineByScreenNameCompletedDelegate == null)) {
                this.onGetTimelineByScreenNameCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTimelineByScreenNameCompleted);
            }
            base.InvokeAsync(this.onBeginGetTimelineByScreenNameDelegate, new object[] {
                        oauth_cred,
                        screen_name,
                        count,
                        since_id,
                        max_id,
                        page}, this.onEndGetTimelineByScreenNameDelegate, this.onGetTimelineByScreenNameCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> GetTimelineByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, byte count, string since_id, string max_id, string page) {
            return base.Channel.GetTimelineByUserId(oauth_cred, user_id, count, since_id, max_id, page);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetTimelineByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, byte count, string since_id, string max_id, string page, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTimelineByUserId(oauth_cred, user_id, count, since_id, max_id, page, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> EndGetTimelineByUserId(System.IAsyncResult result) {
            return base.Channel.EndGetTimelineByUserId(result);
        }
        
        private System.IAsyncResult OnBeginGetTimelineByUserId(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            long user_id = ((long)(inValues[1]));
            byte count = ((byte)(inValues[2]));
            string since_id = ((string)(inValues[3]));
            string max_id = ((string)(inValues[4]));
            string page = ((string)(inValues[5]));
            return this.BeginGetTimelineByUserId(oauth_cred, user_id, count, since_id, max_id, page, callback, asyncState);
        }
        
        private object[] OnEndGetTimelineByUserId(System.IAsyncResult result) {
            System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> retVal = this.EndGetTimelineByUserId(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetTimelineByUserIdCompleted(object state) {
            if ((this.GetTimelineByUserIdCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetTimelineByUserIdCompleted(this, new GetTimelineByUserIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetTimelineByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, byte count, string since_id, string max_id, string page) {
            this.GetTimelineByUserIdAsync(oauth_cred, user_id, count, since_id, max_id, page, null);
        }
        
        /// <remarks/>
        public void GetTimelineByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, byte count, string since_id, string max_id, string page, object userState) {
            if ((this.onBeginGetTimelineByUserIdDelegate == null)) {
                this.onBeginGetTimelineByUserIdDelegate = new BeginOperationDelegate(this.OnBeginGetTimelineByUserId);
            }
            if ((this.onEndGetTimelineByUserIdDelegate == null)) {
                this.onEndGetTimelineByUserIdDelegate = new EndOperationDelegate(this.OnEndGetTimelineByUserId);
            }
            if ((this.onGetTimelineByUserIdCompletedDelegate == null)) {
                this.onGetTimelineByUserIdCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTimelineByUserIdCompleted);
            }
            base.InvokeAsync(this.onBeginGetTimelineByUserIdDelegate, new object[] {
                        oauth_cred,
                        user_id,
                        count,
                        since_id,
                        max_id,
                        page}, this.onEndGetTimelineByUserIdDelegate, this.onGetTimelineByUserIdCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> GetHomeTimeline(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, byte count, string since_id, string max_id, string page) {
            return base.Channel.GetHomeTimeline(oauth_cred, count, since_id, max_id, page);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetHomeTimeline(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, byte count, string since_id, string max_id, string page, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetHomeTimeline(oauth_cred, count, since_id, max_id, page, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> EndGetHomeTimeline(System.IAsyncResult result) {
            return base.Channel.EndGetHomeTimeline(result);
        }
        
        private System.IAsyncResult OnBeginGetHomeTimeline(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            byte count = ((byte)(inValues[1]));
            string since_id = ((string)(inValues[2]));
            string max_id = ((string)(inValues[3]));
            string page = ((string)(inValues[4]));
            return this.BeginGetHomeTimeline(oauth_cred, count, since_id, max_id, page, callback, asyncState);
        }
        
        private object[] OnEndGetHomeTimeline(System.IAsyncResult result) {
            System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterStatus> retVal = this.EndGetHomeTimeline(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetHomeTimelineCompleted(object state) {
            if ((this.GetHomeTimelineCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetHomeTimelineCompleted(this, new GetHomeTimelineCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetHomeTimelineAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, byte count, string since_id, string max_id, string page) {
            this.GetHomeTimelineAsync(oauth_cred, count, since_id, max_id, page, null);
        }
        
        /// <remarks/>
        public void GetHomeTimelineAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, byte count, string since_id, string max_id, string page, object userState) {
            if ((this.onBeginGetHomeTimelineDelegate == null)) {
                this.onBeginGetHomeTimelineDelegate = new BeginOperationDelegate(this.OnBeginGetHomeTimeline);
            }
            if ((this.onEndGetHomeTimelineDelegate == null)) {
                this.onEndGetHomeTimelineDelegate = new EndOperationDelegate(this.OnEndGetHomeTimeline);
            }
            if ((this.onGetHomeTimelineCompletedDelegate == null)) {
                this.onGetHomeTimelineCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetHomeTimelineCompleted);
            }
            base.InvokeAsync(this.onBeginGetHomeTimelineDelegate, new object[] {
                        oauth_cred,
                        count,
                        since_id,
                        max_id,
                        page}, this.onEndGetHomeTimelineDelegate, this.onGetHomeTimelineCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterFollowingIds GetFollowingsIdsByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor) {
            return base.Channel.GetFollowingsIdsByScreenName(oauth_cred, screen_name, cursor);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetFollowingsIdsByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetFollowingsIdsByScreenName(oauth_cred, screen_name, cursor, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterFollowingIds EndGetFollowingsIdsByScreenName(System.IAsyncResult result) {
            return base.Channel.EndGetFollowingsIdsByScreenName(result);
        }
        
        private System.IAsyncResult OnBeginGetFollowingsIdsByScreenName(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            string screen_name = ((string)(inValues[1]));
            string cursor = ((string)(inValues[2]));
            return this.BeginGetFollowingsIdsByScreenName(oauth_cred, screen_name, cursor, callback, asyncState);
        }
        
        private object[] OnEndGetFollowingsIdsByScreenName(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterFollowingIds retVal = this.EndGetFollowingsIdsByScreenName(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetFollowingsIdsByScreenNameCompleted(object state) {
            if ((this.GetFollowingsIdsByScreenNameCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetFollowingsIdsByScreenNameCompleted(this, new GetFollowingsIdsByScreenNameCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetFollowingsIdsByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor) {
            this.GetFollowingsIdsByScreenNameAsync(oauth_cred, screen_name, cursor, null);
        }
        
        /// <remarks/>
        public void GetFollowingsIdsByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor, object userState) {
            if ((this.onBeginGetFollowingsIdsByScreenNameDelegate == null)) {
                this.onBeginGetFollowingsIdsByScreenNameDelegate = new BeginOperationDelegate(this.OnBeginGetFollowingsIdsByScreenName);
            }
            if ((this.onEndGetFollowingsIdsByScreenNameDelegate == null)) {
                this.onEndGetFollowingsIdsByScreenNameDelegate = new EndOperationDelegate(this.OnEndGetFollowingsIdsByScreenName);
            }
            if ((this.onGetFollowingsIdsByScreenNameCompletedDelegate == null)) {
                this.onGetFollowingsIdsByScreenNameCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetFollowingsIdsByScreenNameCompleted);
            }
            base.InvokeAsync(this.onBeginGetFollowingsIdsByScreenNameDelegate, new object[] {
                        oauth_cred,
                        screen_name,
                        cursor}, this.onEndGetFollowingsIdsByScreenNameDelegate, this.onGetFollowingsIdsByScreenNameCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterFollowingIds GetFollowingsIdsByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor) {
            return base.Channel.GetFollowingsIdsByUserId(oauth_cred, user_id, cursor);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetFollowingsIdsByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetFollowingsIdsByUserId(oauth_cred, user_id, cursor, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterFollowingIds EndGetFollowingsIdsByUserId(System.IAsyncResult result) {
            return base.Channel.EndGetFollowingsIdsByUserId(result);
        }
        
        private System.IAsyncResult OnBeginGetFollowingsIdsByUserId(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            long user_id = ((long)(inValues[1]));
            string cursor = ((string)(inValues[2]));
            return this.BeginGetFollowingsIdsByUserId(oauth_cred, user_id, cursor, callback, asyncState);
        }
        
        private object[] OnEndGetFollowingsIdsByUserId(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterFollowingIds retVal = this.EndGetFollowingsIdsByUserId(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetFollowingsIdsByUserIdCompleted(object state) {
            if ((this.GetFollowingsIdsByUserIdCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetFollowingsIdsByUserIdCompleted(this, new GetFollowingsIdsByUserIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetFollowingsIdsByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor) {
            this.GetFollowingsIdsByUserIdAsync(oauth_cred, user_id, cursor, null);
        }
        
        /// <remarks/>
        public void GetFollowingsIdsByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor, object userState) {
            if ((this.onBeginGetFollowingsIdsByUserIdDelegate == null)) {
                this.onBeginGetFollowingsIdsByUserIdDelegate = new BeginOperationDelegate(this.OnBeginGetFollowingsIdsByUserId);
            }
            if ((this.onEndGetFollowingsIdsByUserIdDelegate == null)) {
                this.onEndGetFollowingsIdsByUserIdDelegate = new EndOperationDelegate(this.OnEndGetFollowingsIdsByUserId);
            }
            if ((this.onGetFollowingsIdsByUserIdCompletedDelegate == null)) {
                this.onGetFollowingsIdsByUserIdCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetFollowingsIdsByUserIdCompleted);
            }
            base.InvokeAsync(this.onBeginGetFollowingsIdsByUserIdDelegate, new object[] {
                        oauth_cred,
                        user_id,
                        cursor}, this.onEndGetFollowingsIdsByUserIdDelegate, this.onGetFollowingsIdsByUserIdCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterFollowerIds GetFollowersIdsByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor) {
            return base.Channel.GetFollowersIdsByScreenName(oauth_cred, screen_name, cursor);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetFollowersIdsByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetFollowersIdsByScreenName(oauth_cred, screen_name, cursor, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterFollowerIds EndGetFollowersIdsByScreenName(System.IAsyncResult result) {
            return base.Channel.EndGetFollowersIdsByScreenName(result);
        }
        
        private System.IAsyncResult OnBeginGetFollowersIdsByScreenName(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            string screen_name = ((string)(inValues[1]));
            string cursor = ((string)(inValues[2]));
            return this.BeginGetFollowersIdsByScreenName(oauth_cred, screen_name, cursor, callback, asyncState);
        }
        
        private object[] OnEndGetFollowersIdsByScreenName(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterFollowerIds retVal = this.EndGetFollowersIdsByScreenName(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetFollowersIdsByScreenNameCompleted(object state) {
            if ((this.GetFollowersIdsByScreenNameCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetFollowersIdsByScreenNameCompleted(this, new GetFollowersIdsByScreenNameCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetFollowersIdsByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor) {
            this.GetFollowersIdsByScreenNameAsync(oauth_cred, screen_name, cursor, null);
        }
        
        /// <remarks/>
        public void GetFollowersIdsByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, string cursor, object userState) {
            if ((this.onBeginGetFollowersIdsByScreenNameDelegate == null)) {
                this.onBeginGetFollowersIdsByScreenNameDelegate = new BeginOperationDelegate(this.OnBeginGetFollowersIdsByScreenName);
            }
            if ((this.onEndGetFollowersIdsByScreenNameDelegate == null)) {
                this.onEndGetFollowersIdsByScreenNameDelegate = new EndOperationDelegate(this.OnEndGetFollowersIdsByScreenName);
            }
            if ((this.onGetFollowersIdsByScreenNameCompletedDelegate == null)) {
                this.onGetFollowersIdsByScreenNameCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetFollowersIdsByScreenNameCompleted);
            }
            base.InvokeAsync(this.onBeginGetFollowersIdsByScreenNameDelegate, new object[] {
                        oauth_cred,
                        screen_name,
                        cursor}, this.onEndGetFollowersIdsByScreenNameDelegate, this.onGetFollowersIdsByScreenNameCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterFollowerIds GetFollowersIdsByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor) {
            return base.Channel.GetFollowersIdsByUserId(oauth_cred, user_id, cursor);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetFollowersIdsByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetFollowersIdsByUserId(oauth_cred, user_id, cursor, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterFollowerIds EndGetFollowersIdsByUserId(System.IAsyncResult result) {
            return base.Channel.EndGetFollowersIdsByUserId(result);
        }
        
        private System.IAsyncResult OnBeginGetFollowersIdsByUserId(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            long user_id = ((long)(inValues[1]));
            string cursor = ((string)(inValues[2]));
            return this.BeginGetFollowersIdsByUserId(oauth_cred, user_id, cursor, callback, asyncState);
        }
        
        private object[] OnEndGetFollowersIdsByUserId(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterFollowerIds retVal = this.EndGetFollowersIdsByUserId(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetFollowersIdsByUserIdCompleted(object state) {
            if ((this.GetFollowersIdsByUserIdCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetFollowersIdsByUserIdCompleted(this, new GetFollowersIdsByUserIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetFollowersIdsByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor) {
            this.GetFollowersIdsByUserIdAsync(oauth_cred, user_id, cursor, null);
        }
        
        /// <remarks/>
        public void GetFollowersIdsByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, string cursor, object userState) {
            if ((this.onBeginGetFollowersIdsByUserIdDelegate == null)) {
                this.onBeginGetFollowersIdsByUserIdDelegate = new BeginOperationDelegate(this.OnBeginGetFollowersIdsByUserId);
            }
            if ((this.onEndGetFollowersIdsByUserIdDelegate == null)) {
                this.onEndGetFollowersIdsByUserIdDelegate = new EndOperationDelegate(this.OnEndGetFollowersIdsByUserId);
            }
            if ((this.onGetFollowersIdsByUserIdCompletedDelegate == null)) {
                this.onGetFollowersIdsByUserIdCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetFollowersIdsByUserIdCompleted);
            }
            base.InvokeAsync(this.onBeginGetFollowersIdsByUserIdDelegate, new object[] {
                        oauth_cred,
                        user_id,
                        cursor}, this.onEndGetFollowersIdsByUserIdDelegate, this.onGetFollowersIdsByUserIdCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterUser FollowByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities) {
            return base.Channel.FollowByScreenName(oauth_cred, screen_name, notification, include_entities);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginFollowByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginFollowByScreenName(oauth_cred, screen_name, notification, include_entities, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterUser EndFollowByScreenName(System.IAsyncResult result) {
            return base.Channel.EndFollowByScreenName(result);
        }
        
        private System.IAsyncResult OnBeginFollowByScreenName(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            string screen_name = ((string)(inValues[1]));
            bool notification = ((bool)(inValues[2]));
            bool include_entities = ((bool)(inValues[3]));
            return this.BeginFollowByScreenName(oauth_cred, screen_name, notification, include_entities, callback, asyncState);
        }
        
        private object[] OnEndFollowByScreenName(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterUser retVal = this.EndFollowByScreenName(result);
            return new object[] {
                    retVal};
        }
        
        private void OnFollowByScreenNameCompleted(object state) {
            if ((this.FollowByScreenNameCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.FollowByScreenNameCompleted(this, new FollowByScreenNameCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void FollowByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities) {
            this.FollowByScreenNameAsync(oauth_cred, screen_name, notification, include_entities, null);
        }
        
        /// <remarks/>
        public void FollowByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities, object userState) {
            if ((this.onBeginFollowByScreenNameDelegate == null)) {
                this.onBeginFollowByScreenNameDelegate = new BeginOperationDelegate(this.OnBeginFollowByScreenName);
            }
            if ((this.onEndFollowByScreenNameDelegate == null)) {
                this.onEndFollowByScreenNameDelegate = new EndOperationDelegate(this.OnEndFollowByScreenName);
            }
            if ((this.onFollowByScreenNameCompletedDelegate == null)) {
                this.onFollowByScreenNameCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnFollowByScreenNameCompleted);
            }
            base.InvokeAsync(this.onBeginFollowByScreenNameDelegate, new object[] {
                        oauth_cred,
                        screen_name,
                        notification,
                        include_entities}, this.onEndFollowByScreenNameDelegate, this.onFollowByScreenNameCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterUser FollowByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities) {
            return base.Channel.FollowByUserId(oauth_cred, user_id, notification, include_entities);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginFollowByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginFollowByUserId(oauth_cred, user_id, notification, include_entities, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterUser EndFollowByUserId(System.IAsyncResult result) {
            return base.Channel.EndFollowByUserId(result);
        }
        
        private System.IAsyncResult OnBeginFollowByUserId(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            long user_id = ((long)(inValues[1]));
            bool notification = ((bool)(inValues[2]));
            bool include_entities = ((bool)(inValues[3]));
            return this.BeginFollowByUserId(oauth_cred, user_id, notification, include_entities, callback, asyncState);
        }
        
        private object[] OnEndFollowByUserId(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterUser retVal = this.EndFollowByUserId(result);
            return new object[] {
                    retVal};
        }
        
        private void OnFollowByUserIdCompleted(object state) {
            if ((this.FollowByUserIdCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.FollowByUserIdCompleted(this, new FollowByUserIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void FollowByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities) {
            this.FollowByUserIdAsync(oauth_cred, user_id, notification, include_entities, null);
        }
        
        /// <remarks/>
        public void FollowByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities, object userState) {
            if ((this.onBeginFollowByUserIdDelegate == null)) {
                this.onBeginFollowByUserIdDelegate = new BeginOperationDelegate(this.OnBeginFollowByUserId);
            }
            if ((this.onEndFollowByUserIdDelegate == null)) {
                this.onEndFollowByUserIdDelegate = new EndOperationDelegate(this.OnEndFollowByUserId);
            }
            if ((this.onFollowByUserIdCompletedDelegate == null)) {
                this.onFollowByUserIdCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnFollowByUserIdCompleted);
            }
            base.InvokeAsync(this.onBeginFollowByUserIdDelegate, new object[] {
                        oauth_cred,
                        user_id,
                        notification,
                        include_entities}, this.onEndFollowByUserIdDelegate, this.onFollowByUserIdCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterUser UnFollowByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities) {
            return base.Channel.UnFollowByScreenName(oauth_cred, screen_name, notification, include_entities);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginUnFollowByScreenName(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUnFollowByScreenName(oauth_cred, screen_name, notification, include_entities, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterUser EndUnFollowByScreenName(System.IAsyncResult result) {
            return base.Channel.EndUnFollowByScreenName(result);
        }
        
        private System.IAsyncResult OnBeginUnFollowByScreenName(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            string screen_name = ((string)(inValues[1]));
            bool notification = ((bool)(inValues[2]));
            bool include_entities = ((bool)(inValues[3]));
            return this.BeginUnFollowByScreenName(oauth_cred, screen_name, notification, include_entities, callback, asyncState);
        }
        
        private object[] OnEndUnFollowByScreenName(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterUser retVal = this.EndUnFollowByScreenName(result);
            return new object[] {
                    retVal};
        }
        
        private void OnUnFollowByScreenNameCompleted(object state) {
            if ((this.UnFollowByScreenNameCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.UnFollowByScreenNameCompleted(this, new UnFollowByScreenNameCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void UnFollowByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities) {
            this.UnFollowByScreenNameAsync(oauth_cred, screen_name, notification, include_entities, null);
        }
        
        /// <remarks/>
        public void UnFollowByScreenNameAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, string screen_name, bool notification, bool include_entities, object userState) {
            if ((this.onBeginUnFollowByScreenNameDelegate == null)) {
                this.onBeginUnFollowByScreenNameDelegate = new BeginOperationDelegate(this.OnBeginUnFollowByScreenName);
            }
            if ((this.onEndUnFollowByScreenNameDelegate == null)) {
                this.onEndUnFollowByScreenNameDelegate = new EndOperationDelegate(this.OnEndUnFollowByScreenName);
            }
            if ((this.onUnFollowByScreenNameCompletedDelegate == null)) {
                this.onUnFollowByScreenNameCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUnFollowByScreenNameCompleted);
            }
            base.InvokeAsync(this.onBeginUnFollowByScreenNameDelegate, new object[] {
                        oauth_cred,
                        screen_name,
                        notification,
                        include_entities}, this.onEndUnFollowByScreenNameDelegate, this.onUnFollowByScreenNameCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public Raltalio.Model.RaltalioServiceRef.TwitterUser UnFollowByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities) {
            return base.Channel.UnFollowByUserId(oauth_cred, user_id, notification, include_entities);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginUnFollowByUserId(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUnFollowByUserId(oauth_cred, user_id, notification, include_entities, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public Raltalio.Model.RaltalioServiceRef.TwitterUser EndUnFollowByUserId(System.IAsyncResult result) {
            return base.Channel.EndUnFollowByUserId(result);
        }
        
        private System.IAsyncResult OnBeginUnFollowByUserId(object[] inValues, System.AsyncCallback callback, object asyncState) {
            Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred = ((Raltalio.Model.RaltalioServiceRef.OAuthCredentials)(inValues[0]));
            long user_id = ((long)(inValues[1]));
            bool notification = ((bool)(inValues[2]));
            bool include_entities = ((bool)(inValues[3]));
            return this.BeginUnFollowByUserId(oauth_cred, user_id, notification, include_entities, callback, asyncState);
        }
        
        private object[] OnEndUnFollowByUserId(System.IAsyncResult result) {
            Raltalio.Model.RaltalioServiceRef.TwitterUser retVal = this.EndUnFollowByUserId(result);
            return new object[] {
                    retVal};
        }
        
        private void OnUnFollowByUserIdCompleted(object state) {
            if ((this.UnFollowByUserIdCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.UnFollowByUserIdCompleted(this, new UnFollowByUserIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void UnFollowByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities) {
            this.UnFollowByUserIdAsync(oauth_cred, user_id, notification, include_entities, null);
        }
        
        /// <remarks/>
        public void UnFollowByUserIdAsync(Raltalio.Model.RaltalioServiceRef.OAuthCredentials oauth_cred, long user_id, bool notification, bool include_entities, object userState) {
            if ((this.onBeginUnFollowByUserIdDelegate == null)) {
                this.onBeginUnFollowByUserIdDelegate = new BeginOperationDelegate(this.OnBeginUnFollowByUserId);
            }
            if ((this.onEndUnFollowByUserIdDelegate == null)) {
                this.onEndUnFollowByUserIdDelegate = new EndOperationDelegate(this.OnEndUnFollowByUserId);
            }
            if ((this.onUnFollowByUserIdCompletedDelegate == null)) {
                this.onUnFollowByUserIdCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUnFollowByUserIdCompleted);
            }
            base.InvokeAsync(this.onBeginUnFollowByUserIdDelegate, new object[] {
                        oauth_cred,
                        user_id,
                        notification,
                        include_entities}, this.onEndUnFollowByUserIdDelegate, this.onUnFollowByUserIdCompletedDelegate, userState);
        }
    }
}

#pragma warning restore 1591
