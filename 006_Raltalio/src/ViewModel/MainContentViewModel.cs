/*
 * Runs the login flow by hosting one screen at a time in Workspaces, where each new screen
 * replaces the last. The screens are login, account validation, login processing and dashboard.
 * Each screen's view model raises events that this class handles by detaching itself and loading
 * the next screen. Control goes from login to validation or straight to processing, then to the
 * dashboard, and back to login on sign-out, failure or move-back. The data access layer, its
 * application and user entity contexts and the current model are shared fields, created along the
 * way and handed on to later screens. CurrentNavigationChanged names each target screen just
 * before that screen is added.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Data;
using System.Data.Objects;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Automation;
using System.Windows.Data;
using System.Windows.Threading;

using Raltalio;
using Raltalio.Model;
using Raltalio.DAL;
using Raltalio.DialogService;
using Vars = Raltalio.Common.Vars;
using Raltalio.ErrorReporter;

namespace Raltalio.ViewModel
{
    /// <summary>
    /// Owns the shared data objects that later screens reuse and keeps Workspaces limited to the
    /// current screen.
    /// </summary>
    internal class MainContentViewModel : WorkspaceViewModel
    {
        #region Public Event & Delegeate
        /// <summary>
        /// Raised with the target screen before its view model is added to Workspaces, and only
        /// when a handler is attached.
        /// </summary>
        public delegate void CurrentNavigationChangedHandler(EnumNavigate nav);
        public event CurrentNavigationChangedHandler CurrentNavigationChanged;
        #endregion

        #region Private Field
        /// <summary>
        /// Created anew on each LoadMainLoginViewModel call and disposed on sign-out; both entity
        /// contexts are read from it.
        /// </summary>
        private DataAccessLayer _dal;
        /// <summary>
        /// Holds the stored user credentials and vendor keys; it is re-read from the data layer
        /// after a refresh in LoadLoginProcessingViewModel.
        /// </summary>
        private AppEntities _appe;
        /// <summary>
        /// Stays null until SaveAuthUser or LoadLoginProcessingViewModel first reads it; sign-out
        /// sets it back to null so the next login takes the first-read branch.
        /// </summary>
        private UserEntities _usere;
        /// <summary>
        /// The validation screen gets a model built with user id 0 and empty strings; the
        /// processing and dashboard screens get one carrying the stored user's tokens.
        /// </summary>
        private RaltalioModel _tModelContext;
        private ChangeLog _log;

        /// <summary>
        /// Passed unchanged to each child view model and used by ErrorHandler to show messages.
        /// </summary>
        private readonly IDialogService dialogService;
        private object ownerViewModel;
        #endregion

        #region Constructor
        /// <summary>
        /// The login screen loads before the constructor returns, when no handler can be attached
        /// yet, so that first Login navigation event is not raised.
        /// </summary>
        public MainContentViewModel(IDialogService dialogService, object ownerViewModel, ChangeLog log)
        {
            _log = log;
            this.dialogService = dialogService;
            this.ownerViewModel = ownerViewModel;

            LoadMainLoginViewModel();
        }
        #endregion

        #region Protected Methods
        /// <summary>
        /// Detaches this class's handlers from each child screen still held, then disposes it and
        /// drops the reference, before clearing Workspaces and flushing memory.
        /// </summary>
        protected override void OnDispose()
        {
            base.OnDispose();

            this.AuthCredentials = null;
            this.AuthUser = null;

            if (_loginViewModel != null)
            {
                _loginViewModel.OnLoginBegin -= new LoginViewModel.LoginBeginHandler(_loginView_OnLoginBegin);
                _loginViewModel.OnSignInBegin -= new EventHandler(_loginView_OnSignInBegin);

                _loginViewModel.Dispose();
                _loginViewModel = null;
            }
            if (_validationView != null)
            {
                _validationView.OnMoveback -= new EventHandler(_validationView_OnMoveback);
                _validationView.OnValidationSuccessful -= new EventHandler(_validationView_OnValidationSuccessful);

                _validationView.Dispose();
                _validationView = null;
            }
            if (_loginProcessingView != null)
            {
                _loginProcessingView.OnLoginSuccessful -= new LoginProcessingViewModel.LoginSuccessfulHandler(_loginProcessingView_OnLoginSuccessful);
                _loginProcessingView.OnLoginFailed -= new LoginProcessingViewModel.LoginFailedHandler(_loginProcessingView_OnLoginFailed);

                _loginProcessingView.Dispose();
                _loginProcessingView = null;
            }
            if (_dashboardView != null)
            {
                _dashboardView.OnSignout -= new EventHandler(_dashboardView_OnSignout);

                _dashboardView.Dispose();
                _dashboardView = null;
            }
            _workspaces.CollectionChanged -= new System.Collections.Specialized.NotifyCollectionChangedEventHandler(this.OnWorkspacesChanged);
            if (_workspaces != null)
            {
                _workspaces.Clear();
                _workspaces = null;
            }
            Memory.FlushMemory();
        }
        #endregion

        #region Public properties
        /// <summary>
        /// Set when a login begins or validation succeeds; LoadLoginProcessingViewModel does
        /// nothing while it is null.
        /// </summary>
        public user_credentials AuthCredentials { get; set; }
        /// <summary>
        /// Set from the login processing success event and passed to the dashboard.
        /// </summary>
        public master_users AuthUser { get; set; }
        #endregion

        #region Workspaces
        private ObservableCollectionEx<WorkspaceViewModel> _workspaces;
        /// <summary>
        /// Created on first read, and OnWorkspacesChanged is attached at that moment so every view
        /// model added later gets its Closing handler.
        /// </summary>
        public ObservableCollectionEx<WorkspaceViewModel> Workspaces
        {
            get
            {
                if (_workspaces == null)
                {
                    _workspaces = new ObservableCollectionEx<WorkspaceViewModel>();
                    _workspaces.CollectionChanged += this.OnWorkspacesChanged;
                }
                return _workspaces;
            }
        }
        /// <summary>
        /// Keeps Closing subscriptions in step with membership: added view models are subscribed
        /// and removed ones unsubscribed, so a removed screen no longer calls back here.
        /// </summary>
        private void OnWorkspacesChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null && e.NewItems.Count != 0)
            {
                foreach (WorkspaceViewModel viewModel in e.NewItems)
                {
                    viewModel.Closing += this.OnWorkspaceClosing;
                }
            }
            if (e.OldItems != null && e.OldItems.Count != 0)
            {
                foreach (WorkspaceViewModel viewModel in e.OldItems)
                {
                    viewModel.Closing -= this.OnWorkspaceClosing;
                }
            }
        }
        /// <summary>
        /// Disposes the closing screen and removes it; the removal raises CollectionChanged, which
        /// detaches this handler from it.
        /// </summary>
        private void OnWorkspaceClosing(object sender, EventArgs e)
        {
            WorkspaceViewModel workspace = sender as WorkspaceViewModel;
            workspace.Dispose();
            Workspaces.Remove(workspace);
        }
        /// <summary>
        /// Makes the new screen the current item of the collection's default view, so a control
        /// bound to Workspaces shows it; any error goes back to the caller.
        /// </summary>
        private void SetActiveWorkspace(WorkspaceViewModel workspace)
        {
            try
            {
                var _view = CollectionViewSource.GetDefaultView(Workspaces);
                if (_view != null)
                {
                    _view.MoveCurrentTo(workspace);
                }
                _view.Refresh();
            }
            catch (Exception ex) { throw ex; }
        }
        /// <summary>
        /// When the first workspace's close command raises Closing, OnWorkspaceClosing disposes and
        /// removes it, so the new screen is added in its place and made current.
        /// </summary>
        private void LoadWorkspace(WorkspaceViewModel workspace)
        {
            if (Workspaces.Count > 0 && Workspaces[0] != null)
            {
                Workspaces[0].CloseCommand.Execute(null);
            }
            Workspaces.Add(workspace);
            SetActiveWorkspace(workspace);
        }
        #endregion

        #region LoginView
        private LoginViewModel _loginViewModel;
        /// <summary>
        /// Builds a new data access layer on each call, so every return to login starts from newly
        /// read contexts; the login screen receives the stored user credentials.
        /// </summary>
        public void LoadMainLoginViewModel()
        {
            _dal = new DataAccessLayer();
            _appe = _dal.ApplicationEntities;
            _loginViewModel = new LoginViewModel(_appe.UserCredentials);
            _loginViewModel.OnLoginBegin += new LoginViewModel.LoginBeginHandler(_loginView_OnLoginBegin);
            _loginViewModel.OnSignInBegin += new EventHandler(_loginView_OnSignInBegin);
            if (CurrentNavigationChanged != null)
            {
                CurrentNavigationChanged(EnumNavigate.Login);
            }
            LoadWorkspace(_loginViewModel);
        }
        /// <summary>
        /// Picking a stored account records its credentials and goes straight to login processing,
        /// skipping validation; the handler detaches first so the event cannot load processing
        /// twice.
        /// </summary>
        void _loginView_OnLoginBegin(user_credentials auth_user)
        {
            _loginViewModel.OnLoginBegin -= _loginView_OnLoginBegin;
            AuthCredentials = auth_user;
            LoadLoginProcessingViewModel();
        }
        /// <summary>
        /// Starting a new sign-in leads to the validation screen.
        /// </summary>
        void _loginView_OnSignInBegin(object sender, EventArgs e)
        {
            _loginViewModel.OnSignInBegin -= _loginView_OnSignInBegin;
            LoadValidationViewModel();
        }
        #endregion

        #region ValidationView
        private ValidationViewModel _validationView;
        /// <summary>
        /// Builds a model from the first vendor credentials row with no user data, then adds the
        /// validation screen. Initialize runs only after the screen is in Workspaces. Failures go
        /// to ErrorHandler, which returns to login only for Service Offline messages.
        /// </summary>
        public void LoadValidationViewModel()
        {
            try
            {
                vendor_credentials vw_cred = _appe.VendorCredentials.Select(v => v).FirstOrDefault();
                _tModelContext = new RaltalioModel(vw_cred.ConsumerKey, vw_cred.ConsumerSecret, 0, "", "", "");
                _validationView = new ValidationViewModel(dialogService, ownerViewModel, _tModelContext);
                _validationView.OnMoveback += new EventHandler(_validationView_OnMoveback);
                _validationView.OnValidationSuccessful += new EventHandler(_validationView_OnValidationSuccessful);
                if (CurrentNavigationChanged != null)
                {
                    CurrentNavigationChanged(EnumNavigate.Validation);
                }
                LoadWorkspace(_validationView);
                _validationView.Initialize();
            }
            catch (Exception ex)
            {
                ErrorHandler("LoadValidationViewModel", ex);
            }
        }
        /// <summary>
        /// Going back rebuilds the login screen, with a new data layer.
        /// </summary>
        void _validationView_OnMoveback(object sender, EventArgs e)
        {
            _validationView.OnMoveback -= _validationView_OnMoveback;
            LoadMainLoginViewModel();
        }
        /// <summary>
        /// Writes the user id, screen name and tokens obtained by validation into the application
        /// store. A row whose tid matches is updated; otherwise a new row is added. Both paths
        /// save, call SaveAuthUser and then start login processing.
        /// </summary>
        void _validationView_OnValidationSuccessful(object sender, EventArgs e)
        {
            _validationView.OnValidationSuccessful -= _validationView_OnValidationSuccessful;

            user_credentials auth_user = _appe.UserCredentials.Where(u => u.tid == _tModelContext.OAuthCredentials.tUserId)
                                                              .FirstOrDefault();
            if (auth_user != null)
            {
                auth_user.screen_name = _tModelContext.OAuthCredentials.tUserScreenName;
                auth_user.oauth_access_token = _tModelContext.OAuthCredentials.OAuthToken;
                auth_user.oauth_access_token_secret = _tModelContext.OAuthCredentials.OAuthTokenSecret;
                _appe.SaveChanges();
                SaveAuthUser(auth_user);
            }
            else
            {
                user_credentials nu = new user_credentials();
                nu.tid = _tModelContext.OAuthCredentials.tUserId;
                nu.screen_name = _tModelContext.OAuthCredentials.tUserScreenName;
                nu.oauth_access_token = _tModelContext.OAuthCredentials.OAuthToken;
                nu.oauth_access_token_secret = _tModelContext.OAuthCredentials.OAuthTokenSecret;
                // The per-user database path is derived from the screen name, so it is set only
                // after screen_name.
                nu.db_path = DBOperations.GetFullDBPath(Vars.DBType.UserIndividual, nu.screen_name);
                nu.is_revoked = false;

                _appe.AddToUserCredentials(nu);
                _appe.SaveChanges();
                SaveAuthUser(nu);
            }
            LoadLoginProcessingViewModel();
        }
        /// <summary>
        /// Sets AuthCredentials, then makes sure the user store has a master_twitters row for the
        /// id and a master_users row linked to it. New twitter rows get time zone id 1; rows that
        /// already exist are left unchanged, tokens included. Any failure is reported with the
        /// user's id and screen name and not rethrown, so the caller goes on to login processing.
        /// </summary>
        private void SaveAuthUser(user_credentials auth_user)
        {
            try
            {
                this.AuthCredentials = auth_user;

                if (_usere == null)
                {
                    _usere = _dal.UserEntities;
                }
                master_twitters twitter = _usere.master_twitters.Where(u => u.tid == auth_user.tid)
                                                                .FirstOrDefault();
                if (twitter == null)
                {
                    twitter = new master_twitters();
                    twitter.tid = auth_user.tid;
                    twitter.screen_name = auth_user.screen_name;
                    twitter.master_timezone = _usere.master_timezone.Where(tz => tz.tzone_id == 1).FirstOrDefault();
                    _usere.AddTomaster_twitters(twitter);
                    _usere.SaveChanges();
                }
                master_users user = _usere.master_users.Where(u => u.tid_auth_user == auth_user.tid)
                                                        .FirstOrDefault();
                if (user == null)
                {
                    user = new master_users();
                    user.tid_auth_user = auth_user.tid;
                    user.screen_name = auth_user.screen_name;
                    user.oauth_access_token = auth_user.oauth_access_token;
                    user.oauth_access_token_secret = auth_user.oauth_access_token_secret;
                    // Links the user to the master_twitters row for the same id, which the step
                    // above added if it was missing.
                    user.master_twitters = _usere.master_twitters.Where(u => u.tid == auth_user.tid)
                                                                 .FirstOrDefault();

                    _usere.AddTomaster_users(user);
                    _usere.SaveChanges();
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("MainContentVM->SaveAuthUser", auth_user.tid, auth_user.screen_name, ex);
            }
        }
        #endregion

        #region LoginProcessingView
        private LoginProcessingViewModel _loginProcessingView;
        /// <summary>
        /// Does nothing without AuthCredentials. If the user context already exists, the data layer
        /// is refreshed and both contexts are read from it again; otherwise the user context is
        /// read for the first time. Errors go to ErrorHandler.
        /// </summary>
        public void LoadLoginProcessingViewModel()
        {
            try
            {
                if (AuthCredentials != null)
                {
                    if (_usere != null)
                    {
                        _dal.Refresh();
                        _usere = _dal.UserEntities;
                        _appe = _dal.ApplicationEntities;
                    }
                    else
                    {
                        _usere = _dal.UserEntities;
                    }

                    vendor_credentials vw_cred = _appe.VendorCredentials.Select(v => v).FirstOrDefault();
                    // Unlike the validation model, this one carries the stored user's id, screen
                    // name and tokens.
                    _tModelContext = new RaltalioModel(vw_cred.ConsumerKey,
                                                     vw_cred.ConsumerSecret,
                                                     AuthCredentials.tid,
                                                     AuthCredentials.screen_name,
                                                     AuthCredentials.oauth_access_token,
                                                     AuthCredentials.oauth_access_token_secret);

                    // The processing screen shares both entity contexts, which the dashboard later
                    // receives too.
                    _loginProcessingView = new LoginProcessingViewModel(dialogService, ownerViewModel, _tModelContext, _appe, _usere);
                    _loginProcessingView.OnLoginSuccessful += new LoginProcessingViewModel.LoginSuccessfulHandler(_loginProcessingView_OnLoginSuccessful);
                    _loginProcessingView.OnLoginFailed += new LoginProcessingViewModel.LoginFailedHandler(_loginProcessingView_OnLoginFailed);
                    if (CurrentNavigationChanged != null)
                    {
                        CurrentNavigationChanged(EnumNavigate.LoginProcessing);
                    }
                    LoadWorkspace(_loginProcessingView);
                }
            }
            catch (Exception ex)
            {
                ErrorHandler("LoadLoginProcessingViewModel", ex);
            }
        }
        /// <summary>
        /// The returned user becomes AuthUser before the dashboard is built, because the
        /// dashboard's constructor takes it.
        /// </summary>
        void _loginProcessingView_OnLoginSuccessful(master_users auth_user)
        {
            _loginProcessingView.OnLoginSuccessful -= _loginProcessingView_OnLoginSuccessful;
            this.AuthUser = auth_user;
            LoadDashboardViewModel();
        }
        /// <summary>
        /// A revoked token sends the user through validation to obtain new tokens; any other
        /// failure returns to the login screen.
        /// </summary>
        void _loginProcessingView_OnLoginFailed(bool is_revoked)
        {
            _loginProcessingView.OnLoginFailed -= _loginProcessingView_OnLoginFailed;
            if (is_revoked)
            {
                LoadValidationViewModel();
            }
            else { LoadMainLoginViewModel(); }
        }
        #endregion

        #region DashboardView
        private DashboardViewModel _dashboardView;
        /// <summary>
        /// Passes on the model, user and both contexts built during login; it has no error handling
        /// of its own.
        /// </summary>
        public void LoadDashboardViewModel()
        {
            _dashboardView = new DashboardViewModel(dialogService, ownerViewModel, _log, _tModelContext, this.AuthUser, _appe, _usere);
            _dashboardView.OnSignout += new EventHandler(_dashboardView_OnSignout);
            if (CurrentNavigationChanged != null)
            {
                CurrentNavigationChanged(EnumNavigate.DashboardMain);
            }
            LoadWorkspace(_dashboardView);
        }
        /// <summary>
        /// Closes the dashboard, then disposes the data layer and clears the user context;
        /// LoadMainLoginViewModel then creates a new data layer for the next login.
        /// </summary>
        void _dashboardView_OnSignout(object sender, EventArgs e)
        {
            _dashboardView.OnSignout -= _dashboardView_OnSignout;
            if (Workspaces.Count > 0 && Workspaces[0] != null)
            {
                Workspaces[0].CloseCommand.Execute(null);
            }
            _dal.Dispose();
            _dal = null;
            _usere = null;
            LoadMainLoginViewModel();
        }
        #endregion

        /// <summary>
        /// Only a message starting with Service Offline is shown to the user and resets the flow to
        /// login; any other error is only reported, and the current screen stays.
        /// </summary>
        void ErrorHandler(string func_name, Exception ex)
        {
            if (ex.Message.StartsWith("Service Offline"))
            {
                dialogService.ShowMessageBox(ownerViewModel, "Error connecting Raltalio service, either software installation is corrupt or try to restart your computer. Please contact support.",
                                             Vars.MessageVars.msg_Caption, MessageBoxButton.OK, MessageBoxImage.Warning);
                LoadMainLoginViewModel();
            }
            else
            {
                // Reports the model's user when a model was built before the failure, else none.
                ErrorReporting.Report(("MainContentVM->" + func_name + "->ErrorHandler"), _tModelContext == null ? 0 : _tModelContext.OAuthCredentials.tUserId, _tModelContext == null ? "" : _tModelContext.OAuthCredentials.tUserScreenName, ex);
            }
        }
    }
}
