/*
 * Wraps calls to a WCF service that relays Twitter operations: getting an authorization link,
 * validating a PIN, verifying credentials, paging through following and follower ids, looking up
 * users, and following or unfollowing. Results come back through this class's events, not return
 * values. Each asynchronous call wires a completion handler that detaches itself, closes its
 * client, sorts the error by its message text, retries protocol or endpoint errors up to twice,
 * and raises the matching event. Sync starts the verify and both id fetches at once; each finished
 * step sets its flag in syncProcess, and MakeResult merges the two id lists once
 * syncProcess.IsCallsDone holds. OAuthCredentials, the id buffers, _tUser and IsSyncInProgress are
 * shared by all handlers.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using Raltalio.Model.Common;


namespace Raltalio.Model
{
    /// <summary>
    /// Dispose releases only the shared client and drops references; the per-call clients close
    /// themselves in their completion handlers.
    /// </summary>
    public class RaltalioModel : IDisposable
    {
        #region ==> Event Handler Delegate

        public delegate void AuthorizationLinkCompletedHandler(bool is_success, string link, string err_msg);
        public delegate void ValidationCompletedHanfler(bool is_validated, string err_msg);
        public delegate void VerifyCredentialsCompletedHandler(RaltalioServiceRef.TwitterUser tUser);
        public delegate void GetFollowingsCompletedHandler(RaltalioServiceRef.TwitterFollowingIds tIds);
        public delegate void GetFollowersCompletedHandler(RaltalioServiceRef.TwitterFollowerIds tIds);
        public delegate void SyncProgressHandler(SyncProgressStatus status);
        /// <summary>
        /// is_completed is true only from MakeResult, which also passes the snapped id list; on a
        /// failed sync ids is null and is_revoked is true only for the timeout path.
        /// </summary>
        public delegate void SyncCompletedHandler(bool is_completed, bool is_revoked, RaltalioServiceRef.TwitterUser tUser, List<SnappedId> ids, string err_msg);
        /// <summary>
        /// Receives null when a lookup gives up after its retries or on a no-connection error.
        /// </summary>
        public delegate void LookupCompletedHandler(RaltalioServiceRef.ReturnLookupUserId ids);
        /// <summary>
        /// On failure tUser is null and user_id echoes the requested id, so one handler can serve
        /// many Follow calls.
        /// </summary>
        public delegate void FollowCompletedHandler(bool is_success, long user_id, RaltalioServiceRef.TwitterUser tUser);
        public delegate void UnFollowCompletedHandler(bool is_success, long user_id, RaltalioServiceRef.TwitterUser tUser);

        #endregion

        #region ==> Event Handler

        public event AuthorizationLinkCompletedHandler AuthorizationLinkCompleted;
        public event ValidationCompletedHanfler ValidationCompleted;
        public event VerifyCredentialsCompletedHandler VerifyCredentialsCompleted;
        public event GetFollowingsCompletedHandler GetFollowingsCompleted;
        public event GetFollowersCompletedHandler GetFollowersCompleted;
        public event SyncProgressHandler SyncProgress;
        public event SyncCompletedHandler SyncCompleted;
        public event LookupCompletedHandler LookupCompleted;
        public event FollowCompletedHandler FollowCompleted;
        public event UnFollowCompletedHandler UnFollowCompleted;

        #endregion

        #region Members

        /// <summary>
        /// Used only by the constructor, GetAuthorizationLink and ValidatePin; the other service
        /// calls each build their own client, so they can run at the same time without sharing
        /// channel state.
        /// </summary>
        private RaltalioServiceRef.TwitterServiceClient client = null;
        /// <summary>
        /// Passed as-is to every service call and read by every error report; GetAuthorizationLink
        /// and ValidatePin replace the whole object with the one the service returns.
        /// </summary>
        private RaltalioServiceRef.OAuthCredentials _OAuthCredentials;
        public RaltalioServiceRef.OAuthCredentials OAuthCredentials
        {
            get { return _OAuthCredentials; }
            set { _OAuthCredentials = value; }
        }

        /// <summary>
        /// Per-step completion flags for the running sync; IsCallsDone decides when MakeResult runs
        /// and IsFinished decides when the final events fire.
        /// </summary>
        private SyncLoadingProcess syncProcess;
        /// <summary>
        /// The same object is changed in place and sent again with every SyncProgress, so
        /// subscribers that keep it see later changes.
        /// </summary>
        private SyncProgressStatus syncStatus;

        /// <summary>
        /// True from the start of Sync until MakeResult completes or SyncStop runs; while true,
        /// completion handlers update the sync state instead of raising their standalone events.
        /// </summary>
        private bool _isSyncInProgress = false;
        public bool IsSyncInProgress
        {
            get { return _isSyncInProgress; }
            set { _isSyncInProgress = value; }
        }

        /// <summary>
        /// Set by every successful VerifyCredentials, in a sync or not, and handed to
        /// SyncCompleted.
        /// </summary>
        private RaltalioServiceRef.TwitterUser _tUser;
        /// <summary>
        /// Page buffer for following ids; a request with cursor "-1" replaces it and each returned
        /// page is appended.
        /// </summary>
        private List<long> tmpFollowings;
        /// <summary>
        /// Page buffer for follower ids, kept the same way as tmpFollowings.
        /// </summary>
        private List<long> tmpFollowers;
        /// <summary>
        /// Unlike the other counters, this one counts retries after protocol, endpoint, rate-limit
        /// and unclassified errors alike.
        /// </summary>
        private int _lookupCounter;
        // Retries in a row after a protocol or endpoint error, one counter for each call.
        private int _verifyCounter;
        private int _followingsCounter;
        private int _followersCounter;
        private int _followCounter;
        private int _unFollowCounter;

        #endregion

        #region ==> Constructor

        /// <summary>
        /// Leaves client and OAuthCredentials null; every other method reads OAuthCredentials, so
        /// it has to be assigned through the property before use.
        /// </summary>
        public RaltalioModel()
        {
            
        }

        /// <summary>
        /// Opens the shared client and checks, synchronously, that the service answers IsOnline
        /// before building the credentials; a zero id and empty strings mean no user or tokens yet.
        /// </summary>
        public RaltalioModel(
            string ConsumerKey, 
            string ConsumerSecret, 
            long user_id = 0, 
            string screen_name="", 
            string oauth_access_token="",
            string oauth_access_token_secret="")
        {
            // Any failure here, including an offline answer from IsOnline, goes through the catch
            // below and is rethrown to the caller.
            try { 
                //Make connection
                client = new RaltalioServiceRef.TwitterServiceClient(Config.WebSvcEndPoint);

                //Client state check
                if (!client.IsOnline()) throw new Exception(Config.ErrorMsg.UNKNOWN_ERROR);

                //username,user_id, oauth_access_token and oauth_access_token_secret are optional
                //each must be set if any one is set and OAuth mode is desired
                OAuthCredentials = new RaltalioServiceRef.OAuthCredentials();
                OAuthCredentials.ConsumerKey = ConsumerKey;
                OAuthCredentials.ConsumerSecret = ConsumerSecret;
                // Sync later passes this id as the target of both id fetches, so with the default
                // 0 those fetches ask for user 0.
                OAuthCredentials.tUserId = user_id;
                OAuthCredentials.tUserScreenName = screen_name;
                OAuthCredentials.OAuthToken = oauth_access_token;
                OAuthCredentials.OAuthTokenSecret = oauth_access_token_secret;
            }
            catch (Exception ex) {
                // Abort is used rather than Close because a channel that failed may be faulted,
                // and Close on a faulted channel throws.
                if (client != null) client.Abort();
                // A name-resolution failure is turned into the generic UNKNOWN_ERROR message and
                // is not reported; every other failure is reported and rethrown.
                if (ex.Message.StartsWith("The remote name could not be resolved")) {
                    throw new Exception(Config.ErrorMsg.UNKNOWN_ERROR);
                }


                // Reports with the raw arguments, because OAuthCredentials may not have been built
                // when the failure happened.
                ErrorReporter.ErrorReporting.Report(
                    "Fail to Create WCF Client! - BB#001", user_id, screen_name, ex);
                throw ex;
            }
        }

        #endregion

        #region ==> Public Call

        #region ==> SYNC

        /// <summary>Make a full sync - REALTIME</summary>
        public void Sync() {
            try
            {
                // A Sync call while one is running does nothing and raises no event.
                if (!IsSyncInProgress) {
                    // A fresh user object here means a sync that fails before verification
                    // completes reports an empty user rather than the previous one.
                    _tUser = new RaltalioServiceRef.TwitterUser();
                    syncProcess = new SyncLoadingProcess(false);
                    syncStatus = new SyncProgressStatus(false);
                    // All three steps are marked loading before any call starts, so the first
                    // SyncProgress, sent from VerifyCredentials, already shows every step as
                    // loading.
                    syncStatus.VerifyCredential.IsLoading = true;
                    syncStatus.GetFollowings.IsLoading = true;
                    syncStatus.GetFollowers.IsLoading = true;
                    // Must be set before the three calls below, because each one checks it to
                    // decide whether to update syncStatus and how to report its completion.
                    IsSyncInProgress = true;

                    // The three calls are started without waiting for each other and may finish in
                    // any order; whichever handler finishes when IsCallsDone reports true runs
                    // MakeResult.
                    VerifyCredentials();
                    // Cursor "-1" makes each fetch start from an empty buffer.
                    GetFollowingsIdsByUserId(OAuthCredentials.tUserId, "-1");
                    GetFollowersIdsByUserId(OAuthCredentials.tUserId, "-1");
                }
            }
            catch (Exception ex) {
                // Clearing the flag lets a later Sync start, but calls already started before the
                // failure may still complete.
                IsSyncInProgress = false;
                ErrorReporter.ErrorReporting.Report(
                    "Sync Error - BB#002", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>T Make result mesh up for SB needs</summary>
        private void MakeResult() {
            try
            {

                // Runs only after IsCallsDone, so both id buffers hold their final pages at this
                // point.
                List<SnappedId> snapped = Utilities.SnapList(tmpFollowings, tmpFollowers);
                // This flag is set before IsFinished is checked, so that check sees the snap step
                // as done.
                syncProcess.SnapIDs = true; //> At this point this must be completed, so no need to check, but lets do it anyways

                // If SyncStop already ended this sync, the flag is false and no completion event
                // is raised here.
                if (IsSyncInProgress) {
                    
                    // When IsFinished is false, no event is raised and the sync stays marked in
                    // progress.
                    if (syncProcess.IsFinished()) {
                        // The flag is cleared before the events are raised, so a SyncCompleted
                        // subscriber can start a new Sync right away.
                        syncStatus.IsProcessed = true;
                        IsSyncInProgress = false;

                        // Each event is raised when it has subscribers.
                        if (SyncProgress != null)
                            SyncProgress(syncStatus);
                        if (SyncCompleted != null)
                            SyncCompleted(true, false, _tUser, snapped, "");
                    }
                }
            }
            catch (Exception ex) {
                ErrorReporter.ErrorReporting.Report(
                       "MakeResult Error - BB#003", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>Call it only if error occurs</summary>
        private void SyncStop(bool is_revoked = false, string err_msg = "") {
            // Calls of the same sync that are still running then see the flag cleared and complete
            // through their standalone events instead.
            IsSyncInProgress = false;
            if (SyncCompleted != null) {
                SyncCompleted(false, is_revoked, _tUser, null, err_msg);
            }
        }

        #endregion
        
        /// <summary>Get the Authorize Link</summary>
        public void GetAuthorizationLink()
        {
            try
            {

                //Refreshes Connection silently.
                if (client == null || client.State != CommunicationState.Opened) {
                    // The handler closes the client after each answer, so in practice every call
                    // here builds a new one.
                    client = new RaltalioServiceRef.TwitterServiceClient(Config.WebSvcEndPoint);
                }

                // Declared as null first so the anonymous method can refer to itself when it
                // unsubscribes.
                EventHandler<RaltalioServiceRef.GetAuthorizationLinkCompletedEventArgs> handler = null;
                handler =
                    delegate(object __, RaltalioServiceRef.GetAuthorizationLinkCompletedEventArgs _result)
                    {
                        // A faulted channel cannot be closed cleanly, so it is dropped and the
                        // next call builds a new client.
                        if (client.State != CommunicationState.Faulted)
                        {
                            client.GetAuthorizationLinkCompleted -= handler;
                            client.Close();
                        }
                        else
                        {
                            client = null;
                        }

                        if (_result.Error != null) {
                            // The message is matched exactly, so a differently worded connection
                            // error goes to the general branch and is reported.
                            if (_result.Error.Message == "NoInternetConnection") {
                                AuthorizationLinkCompleted(false, "", Config.ErrorMsg.NO_INTERNET);
                                return;
                            } 

                            ErrorReporter.ErrorReporting.Report(
                                "Service.GetAuthorizationLink :: ", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, _result.Error);
                            if (AuthorizationLinkCompleted != null)
                                AuthorizationLinkCompleted(false, "", Config.ErrorMsg.GENERAL_ERROR);
                            return;
                        }

                        // The credentials object from the service replaces the current one, so a
                        // later ValidatePin sends what this call stored.
                        OAuthCredentials = _result.Result.OAuthObject;

                        if (AuthorizationLinkCompleted != null) {
                            // The link text is whatever UserData.ToString returns.
                            AuthorizationLinkCompleted(true, _result.Result.UserData.ToString(), "");
                        }


                    }; // end ansynchronous

                // Subscribing before the call starts ensures the completion is not missed.
                client.GetAuthorizationLinkCompleted += handler;
                client.GetAuthorizationLinkAsync(OAuthCredentials);
            }

            catch (Exception ex)
            {
                // Covers only failures while building the client or starting the call; errors in
                // the answer come through the handler.
                ErrorReporter.ErrorReporting.Report(
                    "Fail to callout 'GetAuthorizationLink' - BB#004", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);

                throw ex;
            }
		}

        /// <summary>Validates the PIN code.</summary>
        /// <param name="PIN">The PIN.</param>
        public void ValidatePin(string PIN)
        {
            try
            {
                //Refreshes Connection silently.
                if (client == null || client.State != CommunicationState.Opened) {
                    // Same silent refresh as in GetAuthorizationLink: an unopened or closed client
                    // is replaced.
                    client = new RaltalioServiceRef.TwitterServiceClient(Config.WebSvcEndPoint);
                }

                EventHandler<RaltalioServiceRef.ValidatePINCompletedEventArgs> handler = null;
                handler =
                    delegate(object __, RaltalioServiceRef.ValidatePINCompletedEventArgs _result)
                    {
                        if (client.State != CommunicationState.Faulted)
                        {
                            client.ValidatePINCompleted -= handler;
                            client.Close();
                        }
                        else
                        {
                            client = null;
                        }

                        // Errors map to messages: no connection gives NO_INTERNET, "GeneralError"
                        // from the service gives PIN_FAIL, and anything else is reported and gives
                        // GENERAL_ERROR.
                        if (_result.Error != null) {
                            if (_result.Error.Message == "NoInternetConnection")
                            {
                                ValidationCompleted(false, Config.ErrorMsg.NO_INTERNET);
                                return;
                            }
                            if (_result.Error.Message == "GeneralError")
                            {
                                ValidationCompleted(false, Config.ErrorMsg.PIN_FAIL);
                                return;
                            }
                            if (_result.Error.Message == "NoInternetConnection")
                            {
                                ValidationCompleted(false, Config.ErrorMsg.NO_INTERNET);
                                return;
                            }
                            ErrorReporter.ErrorReporting.Report("PIN Validation Failed! - BB#005", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, _result.Error);
                            ValidationCompleted(false, Config.ErrorMsg.GENERAL_ERROR); 
                            return;
                        }

                        // On success the validated credentials replace the current ones and are
                        // what every later call sends.
                        OAuthCredentials = _result.Result.OAuthObject;
                        if (ValidationCompleted != null)
                            ValidationCompleted(true, "");
                };// end anonymouse func

                client.ValidatePINCompleted += handler;
                client.ValidatePINAsync(OAuthCredentials, PIN);
            }
            catch (Exception ex)
            {
                ErrorReporter.ErrorReporting.Report(
                    "Fail to callout 'ValidatePIN' - BB#006", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
		}

        /// <summary>Checks if Service is 0nline.</summary>
        /// <returns></returns>
        public bool IsOnline()
        {
            // This local client shadows the shared field, so the check never changes or closes the
            // shared connection.
            RaltalioServiceRef.TwitterServiceClient client = null;
            try
            {
                client = new RaltalioServiceRef.TwitterServiceClient(Config.WebSvcEndPoint);
                
                // A synchronous round trip; the caller waits for the answer.
                bool is_online = client.IsOnline();
                client.Close();
                return is_online;
                
            }
            catch (Exception ex)
            {
                // Aborted for the same reason as in the constructor, and name-resolution failures
                // are mapped in the same way.
                if (client != null) client.Abort();
                if (ex.Message.StartsWith("The remote name could not be resolved")) {
                    throw new Exception(Config.ErrorMsg.UNKNOWN_ERROR);
                }

                ErrorReporter.ErrorReporting.Report(
                    "IsOnline Checks Failed! - BB#007", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>Verifies the credentials.</summary>
        public void VerifyCredentials()
        {
            try
            {
                // Progress is reported only inside a sync; standalone verification sends no
                // SyncProgress.
                if (IsSyncInProgress) {
                    syncStatus.VerifyCredential.IsLoading = true;
                    syncStatus.VerifyCredential.status = "Verifying your credentials...";
                
                    if (SyncProgress != null)
                        SyncProgress(syncStatus);
                }

                // A client per call keeps this request independent of the shared client and of the
                // other calls in a sync.
                RaltalioServiceRef.TwitterServiceClient tmpClient = new RaltalioServiceRef.TwitterServiceClient(Config.WebSvcEndPoint);
                EventHandler<RaltalioServiceRef.VerifyCredentialsCompletedEventArgs> handler = null;
                handler = delegate(object __, RaltalioServiceRef.VerifyCredentialsCompletedEventArgs _result)
                    {
                        if (tmpClient.State != CommunicationState.Faulted)
                        {
                            tmpClient.VerifyCredentialsCompleted -= handler;
                            tmpClient.Close();
                        }
                        else
                        {
                            tmpClient = null;
                        }

                        if (_result.Error != null) {
                            // "ProtocolException" is matched with its case and "endpoint" in any
                            // case; the counter is increased only when one of them matches, so
                            // other errors leave it at its value until the reset below.
                            if ((_result.Error.Message.Contains("ProtocolException") || _result.Error.Message.ToLower().Contains("endpoint")) && ++_verifyCounter <= 2)
                            {
                                // Protocol and endpoint errors retry twice in a row, each retry on
                                // a fresh client; a third one ends as the other errors do.
                                VerifyCredentials();
                                return;
                            }
                            // Reset after retries stop, so the next failing run gets its two
                            // retries again.
                            _verifyCounter = 0;
                            // A timeout is the only error that passes is_revoked as true to
                            // SyncCompleted.
                            if (_result.Error.Message == "TimeoutException")
                            {
                                if (IsSyncInProgress) SyncStop(true);
                                return;
                            }
                            if (_result.Error.Message.ToLower().Contains("too many requests"))
                            {
                                if (IsSyncInProgress) SyncStop();
                                return;
                            }
                            if (_result.Error.Message.ToLower() == "nointernetconnection")
                            {
                                if (IsSyncInProgress) SyncStop(false, Config.ErrorMsg.NO_INTERNET);
                                return;
                            }

                            ErrorReporter.ErrorReporting.Report(
                                "Service.VerifyCredentials :: ", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, _result.Error);

                            // Outside a sync, a failed verification raises no event at all;
                            // VerifyCredentialsCompleted fires only on success.
                            if (IsSyncInProgress) SyncStop();

                            return;
                            
                        }

                        // A success also clears the counter, so a retry that succeeds leaves the
                        // next run with two fresh retries.
                        _verifyCounter = 0;
                        RaltalioServiceRef.TwitterUser result = _result.Result;

                        // Stored before the sync branch, so a standalone verification also
                        // replaces the user that a later sync result would carry.
                        _tUser = result;
                        if (IsSyncInProgress) {
                            syncStatus.VerifyCredential.IsFinished = true;
                            syncStatus.VerifyCredential.status = "Bonjour!, Fetching Data...";

                            if (SyncProgress != null)
                                SyncProgress(syncStatus);

                            // Setting the flag before IsCallsDone makes this step count toward the
                            // completion check it runs next.
                            syncProcess.VerifyCredential = true;
                            if (syncProcess.IsCallsDone()) MakeResult();
                        }
                        else {
                            if (VerifyCredentialsCompleted != null)
                                VerifyCredentialsCompleted(result);
                        }

                };// end anoymouse func

                tmpClient.VerifyCredentialsCompleted += handler;
                tmpClient.VerifyCredentialsAsync(OAuthCredentials);
            }
            catch (Exception ex) {
                ErrorReporter.ErrorReporting.Report(
                    "Fail to callout 'VerifyCredentials' - BB#008", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
		}

        /// <summary>Get the numeric ids of users that the target user follows (maximum 5000 per distinct request).</summary>
        /// <param name="user_id">The target user's id</param>
        /// <param name="cursor">Cursor for pages.</param>
        public void GetFollowingsIdsByUserId(long user_id, string cursor = "-1")
        {
            try
            {
                if (IsSyncInProgress) {
                    // Resent on every page, because each page request comes through this method
                    // again.
                    syncStatus.GetFollowings.IsLoading = true;
                    syncStatus.GetFollowings.status = "Loading Followings...";

                    if (SyncProgress != null) {
                        SyncProgress(syncStatus);
                    }
                }

                // The first page starts a new list, with or without Sync.
                if (cursor == "-1") tmpFollowings = new List<long>();

                // Each page gets its own client, closed by its handler before the next page is
                // requested.
                RaltalioServiceRef.TwitterServiceClient tmpClient = new RaltalioServiceRef.TwitterServiceClient(Config.WebSvcEndPoint);
                EventHandler<RaltalioServiceRef.GetFollowingsIdsByUserIdCompletedEventArgs> handler = null;
                handler = delegate(object __, RaltalioServiceRef.GetFollowingsIdsByUserIdCompletedEventArgs _result) 
                {
                    if (tmpClient.State != CommunicationState.Faulted)
                    {
                        tmpClient.GetFollowingsIdsByUserIdCompleted -= handler;
                        tmpClient.Close();
                    }
                    else
                    {
                        tmpClient = null;
                    }

                    if (_result.Error != null) {
                        // Both texts are matched in any case here, so the check also catches
                        // lowercase "protocolexception".
                        if ((_result.Error.Message.ToLower().Contains("protocolexception") || _result.Error.Message.ToLower().Contains("endpoint")) && ++_followingsCounter <= 2)
                        {
                            // Retries the same page with the same cursor, so ids already gathered
                            // stay and nothing is appended twice. It retries twice in a row; a
                            // third such error ends as the other errors do.
                            GetFollowingsIdsByUserId(user_id, cursor);
                            return;
                        }
                        // Reached after the third protocol or endpoint error in a row, or on any
                        // other error.
                        _followingsCounter = 0;
                        if (_result.Error.Message.ToLower().Contains("too many requests"))
                        {
                            if (IsSyncInProgress) SyncStop();
                            return;
                        }
                        // A timeout passes is_revoked as true, the same as in VerifyCredentials.
                        if (_result.Error.Message == "TimeoutException")
                        {
                            if (IsSyncInProgress) SyncStop(true);
                            return;
                        }
                        if (_result.Error.Message.ToLower() == "nointernetconnection")
                        {
                            if (IsSyncInProgress) SyncStop(false, Config.ErrorMsg.NO_INTERNET);
                            return;
                        }

                        ErrorReporter.ErrorReporting.Report(
                            "Get Followings List Failed :: ", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, _result.Error);

                         // Outside a sync, no event is raised on failure and the partly filled
                         // buffer is kept until the next first-page request.
                         if (IsSyncInProgress) SyncStop();
                         return;
                    }

                    // Cleared per page, so the two-retry limit applies to each page rather than to
                    // the whole list.
                    _followingsCounter = 0;
                    RaltalioServiceRef.TwitterFollowingIds tIds = _result.Result;

                    // Pages are appended as they arrive, so tmpFollowings only holds the full list
                    // once the cursor "0" page is in; the first page's request clears it.
                    tmpFollowings.AddRange(tIds.IDS);
                    // Example: a first page with 5000 ids and a non-zero cursor, then a page with
                    // 1200 ids and cursor "0", leaves 6200 ids in the buffer and only then
                    // continues below.
                    if (tIds.NextCursor != "0") {
                        // Each page request repeats the progress report and builds a new client.
                        GetFollowingsIdsByUserId(user_id, tIds.NextCursor); //Cursor allows you to request the next page of followings.
                        return;
                    }

                    if (IsSyncInProgress) {
                        syncStatus.GetFollowings.IsFinished = true;
                        syncStatus.GetFollowings.status = "Finish loading Followings...";

                        if (SyncProgress != null) { 
                            SyncProgress(syncStatus);
                        }

                        // Set only after the last page, so MakeResult never sees a partly filled
                        // following list.
                        syncProcess.GetFollowings = true;
                        if (syncProcess.IsCallsDone()) MakeResult();
                    }
                    else 
                    {
                        if (GetFollowingsCompleted != null) {
                            // The last page carries the ids of every page.
                            tIds.IDS = tmpFollowings.ToArray();
                            GetFollowingsCompleted(tIds);
                        }
                    }
                };

                tmpClient.GetFollowingsIdsByUserIdCompleted += handler;
                // The cursor is sent as given; "-1" asks for the first page.
                tmpClient.GetFollowingsIdsByUserIdAsync(OAuthCredentials, user_id, cursor);
                
            }
            catch (Exception ex) {
                ErrorReporter.ErrorReporting.Report(
                    "Fail to callout 'GetFollowingsIdsByUserId' - BB#009", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>Get the numeric ids of users that follows the target user (maximum 5000 per distinct request).</summary>
        /// <param name="user_id">The target user's id</param>
        /// <param name="cursor">Cursor for pages.</param>
        public void GetFollowersIdsByUserId(long user_id, string cursor = "-1")
        {
            try
            {
                // Same progress handling as for followings, repeated for each page.
                if (IsSyncInProgress) {
                    syncStatus.GetFollowers.IsLoading = true;
                    syncStatus.GetFollowers.status = "Loading Followers...";

                    if (SyncProgress != null) {
                        SyncProgress(syncStatus);
                    }
                }

                // A first-page request replaces the buffer, with or without a sync; later pages
                // append to it.
                if (cursor == "-1") tmpFollowers = new List<long>();

                RaltalioServiceRef.TwitterServiceClient tmpClient = new RaltalioServiceRef.TwitterServiceClient(Config.WebSvcEndPoint);
                EventHandler<RaltalioServiceRef.GetFollowersIdsByUserIdCompletedEventArgs> handler = null;
                handler = delegate(object __, RaltalioServiceRef.GetFollowersIdsByUserIdCompletedEventArgs _result) 
                {

                    if (tmpClient.State != CommunicationState.Faulted)
                    {
                        tmpClient.GetFollowersIdsByUserIdCompleted -= handler;
                        tmpClient.Close();
                    }
                    else
                    {
                        tmpClient = null;
                    }

                    if (_result.Error != null) {
                        // Matched in any case; the counter rises only on these two errors.
                        if ((_result.Error.Message.ToLower().Contains("protocolexception") || _result.Error.Message.ToLower().Contains("endpoint")) && ++_followersCounter <= 2)
                        {
                            // Retries the same page with the same cursor, so ids already gathered
                            // stay and nothing is appended twice.
                            GetFollowersIdsByUserId(user_id, cursor);
                            return;
                        }
                        // Reached after the third such error in a row or on any other error.
                        _followersCounter = 0;
                        if (_result.Error.Message.ToLower().Contains("too many requests"))
                        {
                            if (IsSyncInProgress) SyncStop();
                            return;
                        }
                        if (_result.Error.Message == "TimeoutException")
                        {
                            // The timeout path passes is_revoked as true.
                            if (IsSyncInProgress) SyncStop(true);
                            return;
                        }
                        if (_result.Error.Message.ToLower() == "nointernetconnection")
                        {
                            if (IsSyncInProgress) SyncStop(false, Config.ErrorMsg.NO_INTERNET);
                            return;
                        }

                        ErrorReporter.ErrorReporting.Report(
                            "Get Followers List Failed :: ", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, _result.Error);
                            
                        // Outside a sync, no event is raised on failure.
                        if (IsSyncInProgress) SyncStop();
                        return;
                    }

                    // Cleared per page, so every page gets its own two retries.
                    _followersCounter = 0;
                    RaltalioServiceRef.TwitterFollowerIds tIds = _result.Result;
                    
                    // Example: pages of 5000, 5000 and 300 ids, the last with cursor "0", leave
                    // 10300 ids here before the branch below runs.
                    tmpFollowers.AddRange(tIds.IDS);
                    if (tIds.NextCursor != "0") {
                        GetFollowersIdsByUserId(user_id, tIds.NextCursor); //Cursor allows you to request the next page of followers.
                        return;
                    }

                    if (IsSyncInProgress) {
                        syncStatus.GetFollowers.IsFinished = true;
                        syncStatus.GetFollowers.status = "Finish loading Followers...";

                        if (SyncProgress != null) {
                            SyncProgress(syncStatus);
                        }

                        // Set only after the last page, so MakeResult sees the full follower list.
                        syncProcess.GetFollowers = true;
                        if (syncProcess.IsCallsDone()) MakeResult();
                    }
                    else 
                    {
                        if (GetFollowersCompleted != null) {
                            // The last page's object is returned with its ids replaced by those of
                            // every page.
                            tIds.IDS = tmpFollowers.ToArray();
                            GetFollowersCompleted(tIds);
                        }
                    }
                };

                tmpClient.GetFollowersIdsByUserIdCompleted += handler;
                tmpClient.GetFollowersIdsByUserIdAsync(OAuthCredentials, user_id, cursor);
                   
            }
            catch (Exception ex) {
                ErrorReporter.ErrorReporting.Report(
                    "Fail to callout 'GetFollowersIdsByUserId' - BB#010", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
		}

        /// <summary>Lookup an user using the ID</summary>
        /// <param name="ids">List of user ids</param>
        public void Lookup(List<long> ids)
        {
            try
            {
                // An empty list returns at once with no service call and no event.
                if (ids.Count <= 0) return;

                // A new client per attempt, so every retry uses a fresh channel.
                RaltalioServiceRef.TwitterServiceClient tmpClient = new RaltalioServiceRef.TwitterServiceClient(Config.WebSvcEndPoint);

                EventHandler<RaltalioServiceRef.LookupByUserIdsCompletedEventArgs> handler = null;
                handler = delegate(object __, RaltalioServiceRef.LookupByUserIdsCompletedEventArgs _result)
                {
                    if (tmpClient.State != CommunicationState.Faulted)
                    {
                        tmpClient.LookupByUserIdsCompleted -= handler;
                        tmpClient.Close();
                    }
                    else
                    {
                        tmpClient = null;
                    }

                    if (_result.Error != null)
                    {
                        // Protocol or endpoint errors: the first two in a row retry with the same
                        // ids, and the third raises LookupCompleted with null and resets the
                        // counter.
                        if (_result.Error.Message.ToLower().Contains("protocolexception") || _result.Error.Message.ToLower().Contains("endpoint"))
                        {
                            _lookupCounter = _lookupCounter + 1;

                            if (_lookupCounter <= 2)
                            {
                                Lookup(ids);
                            }
                            else
                            {
                                _lookupCounter = 0;
                                if (LookupCompleted != null)
                                {
                                    LookupCompleted(null);
                                }
                            }
                            return;
                        }
                        // Rate-limit errors share the same counter and limit and are retried at
                        // once, with no wait between attempts.
                        if (_result.Error.Message.ToLower().Contains("too many requests"))
                        {
                            _lookupCounter = _lookupCounter + 1;
                            if (_lookupCounter <= 2)
                            {
                                Lookup(ids);
                            }
                            else
                            {
                                _lookupCounter = 0;
                                if (LookupCompleted != null)
                                {
                                    LookupCompleted(null);
                                }
                            }
                            return;
                        }
                        // No-connection errors are not retried; callers get null at once.
                        if (_result.Error.Message.ToLower() == "nointernetconnection")
                        {
                            _lookupCounter = 0;
                            if (LookupCompleted != null)
                            {
                                LookupCompleted(null);
                            }
                            return;
                        }

                        // Reported on each attempt, so an error that persists is reported three
                        // times before the lookup gives up.
                        ErrorReporter.ErrorReporting.Report(
                            "Users LookUp Failed :: ", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, _result.Error);

                            // Unclassified errors are retried like protocol errors: counts 1 and 2
                            // retry, count 3 raises null.
                            _lookupCounter = _lookupCounter + 1;
                            if (_lookupCounter <= 2)
                            {
                                Lookup(ids);
                            }
                            else
                            {
                                _lookupCounter = 0;
                                if (LookupCompleted != null)
                                {
                                    LookupCompleted(null);
                                }
                            }
                            return;
                    }

                    // A success clears the counter, so retries of one lookup do not reduce those
                    // of the next.
                    _lookupCounter = 0;

                    RaltalioServiceRef.ReturnLookupUserId retLookupUserIds = _result.Result;

                    if (LookupCompleted != null) { 
                        LookupCompleted(retLookupUserIds);
                    }
                };

                tmpClient.LookupByUserIdsCompleted += handler;
                tmpClient.LookupByUserIdsAsync(OAuthCredentials, ids, ids);
            }
            catch (Exception ex) {
                ErrorReporter.ErrorReporting.Report(
                    "Fail to callout 'Lookup' - BB#015", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
		}

        /// <summary>Follow an User</summary>
        /// <param name="user_id">Target User ID</param>
        public void Follow(long user_id)
        {
            // Builds its own client, so several Follow calls can run at the same time.
            try {

                RaltalioServiceRef.TwitterServiceClient tmpClient = new RaltalioServiceRef.TwitterServiceClient(Config.WebSvcEndPoint);
                EventHandler<RaltalioServiceRef.FollowByUserIdCompletedEventArgs> handler = null;
                handler = delegate(object __, RaltalioServiceRef.FollowByUserIdCompletedEventArgs _result) {
                    if (tmpClient.State != CommunicationState.Faulted)
                    {
                        tmpClient.FollowByUserIdCompleted -= handler;
                        tmpClient.Close();
                    }
                    else
                    {
                        tmpClient = null;
                    }

                    if (_result.Error != null)
                    {
                        // "ProtocolException" is matched with its case, "endpoint" in any case;
                        // the counter rises only when one of them matches.
                        if ((_result.Error.Message.Contains("ProtocolException") || _result.Error.Message.ToLower().Contains("endpoint")) && ++_followCounter <= 2)
                        {
                            Follow(user_id); //Retry twice in a row, then fail as the other errors do
                            return;
                        }
                        // Reached after the third retry or on any other error; the counter is
                        // reset for the next call.
                        _followCounter = 0;
                        // Rate-limit errors are not reported but end with the same failed event as
                        // other errors.
                        if (_result.Error.Message.ToLower().Contains("too many requests"))
                        {
                            if (FollowCompleted != null)
                            {
                                FollowCompleted(false, user_id, null);
                            }
                        }
                        else
                        {
                            ErrorReporter.ErrorReporting.Report(
                                "Following Failed :: ", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, _result.Error);
                            if (FollowCompleted != null)
                            {
                                FollowCompleted(false, user_id, null);
                            }
                        }
                        return;
                    }

                    // A success also resets the counter.
                    _followCounter = 0;
                    RaltalioServiceRef.TwitterUser result = _result.Result;
                    if (FollowCompleted != null) { 
                        FollowCompleted(true, user_id, result);
                    }
                };

                tmpClient.FollowByUserIdCompleted += handler;
                tmpClient.FollowByUserIdAsync(OAuthCredentials, user_id, false, false);

            }
            catch (Exception ex) {
                ErrorReporter.ErrorReporting.Report(
                    "Fail to callout 'Follow' - BB#013", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
		}

        /// <summary>Unfollow an User</summary>
        /// <param name="user_id">Target User ID</param>
        public void UnFollow(long user_id)
        {
            try
            {

                // Builds its own client for each call and each retry, as Follow does.
                RaltalioServiceRef.TwitterServiceClient tmpClient = new RaltalioServiceRef.TwitterServiceClient(Config.WebSvcEndPoint);
                EventHandler<RaltalioServiceRef.UnFollowByUserIdCompletedEventArgs> handler = null;
                handler = delegate(object __, RaltalioServiceRef.UnFollowByUserIdCompletedEventArgs _result)
                {
                    if (tmpClient.State != CommunicationState.Faulted)
                    {
                        tmpClient.UnFollowByUserIdCompleted -= handler;
                        tmpClient.Close();
                    }
                    else
                    {
                        tmpClient = null;
                    }

                    if (_result.Error != null)
                    {
                        // Same retry rule as Follow: two retries in a row on protocol or endpoint
                        // errors, counted in _unFollowCounter.
                        if ((_result.Error.Message.Contains("ProtocolException") || _result.Error.Message.ToLower().Contains("endpoint")) && ++_unFollowCounter <= 2)
                        {
                            UnFollow(user_id); //Retry twice in a row, then fail as the other errors do
                            return;
                        }
                        // Reset once retries stop, so the next failing call gets two retries
                        // again.
                        _unFollowCounter = 0;
                        // Rate-limit errors end without a report; other errors are reported first;
                        // both raise the failed event.
                        if (_result.Error.Message.ToLower().Contains("too many requests"))
                        {
                            if (UnFollowCompleted != null)
                            {
                                UnFollowCompleted(false, user_id, null);
                            }
                        }
                        else
                        {
                            ErrorReporter.ErrorReporting.Report(
                                "Un-Following Failed :: ", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, _result.Error);
                            if (UnFollowCompleted != null)
                            {
                                UnFollowCompleted(false, user_id, null);
                            }
                        }
                        return;
                    }

                    // A success also clears the counter.
                    _unFollowCounter = 0;
                    RaltalioServiceRef.TwitterUser result = _result.Result;
                    if (UnFollowCompleted != null)
                    {
                        UnFollowCompleted(true, user_id, result);
                    }
                };

                tmpClient.UnFollowByUserIdCompleted += handler;
                tmpClient.UnFollowByUserIdAsync(OAuthCredentials, user_id, false, false);

            }
            catch (Exception ex)
            {
                ErrorReporter.ErrorReporting.Report(
                    "Fail to callout 'Un-Follow' - BB#014", OAuthCredentials.tUserId, OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>Silently update upgrade file</summary>
        /// <param name="updater_path">Full path of the exe of updater</param>
        /// <param name="target_path">Full path where the exe to be updated</param>
        /// <returns>Updated or not</returns>
        public bool UpdateRaltalioUpdaterExec(string updater_path, string target_path)
        {
            try
            {
                // A separate service client, picked by its configuration name, that does not use
                // OAuthCredentials.
                RaltalioServiceRef.RaltalioUpdateServiceClient tmpClient = new RaltalioServiceRef.RaltalioUpdateServiceClient("WSHttpBinding_IRaltalioUpdateService");
                // A synchronous call; the caller waits for the update to complete.
                bool updated = tmpClient.UpdateExec(updater_path, target_path);
                // The client is closed only when the call succeeds.
                tmpClient.Close();
                return updated;
            }
            catch (Exception ex)
            {
                // Rethrown without a report, unlike the other calls.
                throw ex;
            }
        }

        #endregion

        #region Dispose

        /// <summary>
        /// Closes the shared client and drops references; later calls that read
        /// OAuthCredentials will fail.
        /// </summary>
        public void Dispose()
        {
            // A faulted client is not closed, because Close on a faulted channel throws; the
            // reference is dropped either way.
            if (client != null && client.State != CommunicationState.Faulted) client.Close();
            client = null;
            OAuthCredentials = null;
            this._tUser = null;
            this.tmpFollowings = null;
            this.tmpFollowers = null;
        }

        #endregion
    }//end RaltalioModel
}
