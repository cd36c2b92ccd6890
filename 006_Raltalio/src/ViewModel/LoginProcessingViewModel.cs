/*
 * Runs the login wait screen. It starts a model sync as soon as it is built and turns the outcome
 * into one of two events for the view. A completed sync saves the user and starts a second sync
 * through DataAccessLayerRaw, with both syncs reporting progress through LoadingText. When that
 * second sync finishes, the matching user record is sent to OnLoginSuccessful. A revoked or failed
 * sync, or any exception, shows a message or reports the error and then raises OnLoginFailed.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Raltalio.Model;
using Raltalio.ErrorReporter;
using Raltalio.Model.RaltalioServiceRef;
using System.Windows;
using Raltalio.Common.Vars;
using Raltalio.DAL;
using System.Data.Objects;
using Raltalio.DialogService;
using Raltalio.Model.Common;

namespace Raltalio.ViewModel
{
    public class LoginProcessingViewModel : WorkspaceViewModel
    {
        UserEntities _usere;

        RaltalioModel _tModelContext;        

        DAL.AppEntities _appe;

		IDialogService dialogService;
		object ownerViewModel;

        public delegate void LoginFailedHandler(bool is_revoked);
        public event LoginFailedHandler OnLoginFailed;

        public delegate void LoginSuccessfulHandler(DAL.master_users auth_user);
        public event LoginSuccessfulHandler OnLoginSuccessful;

        public LoginProcessingViewModel()
        { }

        /// <summary>
        /// Sync starts before the constructor returns, so the login events only reach handlers that
        /// are attached by the time SyncCompleted fires.
        /// </summary>
        public LoginProcessingViewModel(IDialogService dialogservice, object ownerViewModel, RaltalioModel model, DAL.AppEntities appe, UserEntities usere)
        {
            dialogService = dialogservice;
			this.ownerViewModel = ownerViewModel;
            _tModelContext = model;
            _appe = appe;
            _usere = usere;

            Sync();            
        }

        protected override void OnDispose()
        {
            base.OnDispose();
            // Clearing both events drops the references to their subscribers, so a disposed
            // instance can no longer call back into them.
            OnLoginSuccessful = null;
            OnLoginFailed = null;

            this.LoadingText = null;
            Memory.FlushMemory();
        }

        private string _LoadingText;
        public string LoadingText
        {
            get
            {
                return (_LoadingText);
            }
            set
            {
                _LoadingText = value;
                OnPropertyChanged("LoadingText");
            }
        }       

        private void Sync()
        {
            this.LoadingText = "Please wait while loading...";
            _tModelContext.SyncCompleted += new RaltalioModel.SyncCompletedHandler(_tModelContext_SyncCompleted);
            _tModelContext.SyncProgress += new RaltalioModel.SyncProgressHandler(_tModelContext_SyncProgress);
            _tModelContext.Sync();
        }

        /// <summary>
        /// The status argument is ignored, so the model's progress only restates the same waiting
        /// text.
        /// </summary>
        void _tModelContext_SyncProgress(Model.Common.SyncProgressStatus status)
        {
            this.LoadingText = "Please wait while loading...";
        }

        void _tModelContext_SyncCompleted(bool is_completed, bool is_revoked, TwitterUser tUser, List<SnappedId> ids, string err_msg)
        {
            try
            {
                // This works with a new delegate instance because delegate equality compares the
                // target and the method. It stops a later SyncCompleted from running this logic
                // again.
                _tModelContext.SyncCompleted -= new RaltalioModel.SyncCompletedHandler(   _tModelContext_SyncCompleted);
                if (is_completed)
                {
                    DataAccessLayer.SaveTwitterUser(tUser, _usere);

                    var _localDAL = new DataAccessLayerRaw();
                    // For example, left = 12 shows "12 left to synchronize".
                    DataAccessLayerRaw.SyncFFProgressHandler handlerProgress = (p, left) =>
                    {
                        this.LoadingText = left + " left to synchronize";
                    };
                    // It is first set to null so the lambda below can refer to itself when it
                    // unsubscribes.
                    EventHandler handlerCompleted = null;
                    handlerCompleted = (s, o) =>
                    {
                        // All handlers are detached and the raw layer is disposed before success
                        // is reported, so no more progress text can overwrite the screen after
                        // login.
                        _tModelContext.SyncProgress -= new RaltalioModel.SyncProgressHandler(_tModelContext_SyncProgress);
                        _localDAL.SyncFFProgress -= handlerProgress;
                        _localDAL.SyncFFCompleted -= handlerCompleted;
                        _localDAL.Dispose();
                        _localDAL = null;

                        if (this.OnLoginSuccessful != null)
                        {
                            // Include eager-loads the related master_twitters rows with each user.
                            var uTW = _usere.master_users.Include("master_twitters");

                            // FirstOrDefault passes null to subscribers when no user row has
                            // tid_auth_user equal to the synced ID.
                            this.OnLoginSuccessful.Invoke(uTW.Where(u => u.tid_auth_user == tUser.ID).FirstOrDefault());
                        }
                    };
                    _localDAL.SyncFFProgress += handlerProgress;
                    _localDAL.SyncFFCompleted += handlerCompleted;
                    // The event handlers are attached before SyncFF is called, so even an early
                    // progress or completion report is caught.
                    _localDAL.SyncFF(tUser.ID, ids);
                }
                else if (is_revoked)
                {
                    // Every path that ends the login detaches the progress handler, so later model
                    // syncs no longer write to LoadingText.
                    _tModelContext.SyncProgress -= new RaltalioModel.SyncProgressHandler(_tModelContext_SyncProgress);

                    dialogService.ShowMessageBox(
                            this.ownerViewModel,
                            "Unable to authenticate with twitter, please validate again.",
                            MessageVars.msg_Caption,
                            MessageBoxButton.OK,
                            MessageBoxImage.Error);

                    // true marks a revoked authorization, so the listener can tell it apart from a
                    // connection or server failure.
                    if (this.OnLoginFailed != null)
                        this.OnLoginFailed.Invoke(true);
                }
                else
                {
                    _tModelContext.SyncProgress -= new RaltalioModel.SyncProgressHandler(_tModelContext_SyncProgress);

                    // A message from the model is shown when there is one; otherwise the text
                    // assumes a connection problem.
                    if (!string.IsNullOrEmpty(err_msg))
                    {
                        dialogService.ShowMessageBox(
                            this.ownerViewModel,
                            err_msg,
                            MessageVars.msg_Caption,
                            MessageBoxButton.OK,
                            MessageBoxImage.Error);
                    }
                    else
                    {
                        dialogService.ShowMessageBox(
                            this.ownerViewModel,
                            "Unable to connect twitter, please check your internet connection.",
                            MessageVars.msg_Caption,
                            MessageBoxButton.OK,
                            MessageBoxImage.Error);
                    }

                    if (this.OnLoginFailed != null)
                        this.OnLoginFailed.Invoke(false);                    
                }
            }
            catch (Exception e)
            {
                // tUser can be null here, for example when the sync did not complete, so the
                // report falls back to ID 0 instead of reading its fields.
                if (tUser != null)
                {
                    ErrorReporting.Report("LoginProcessingVM->_tModelContext_SyncCompleted", tUser.ID, tUser.ScreenName, e);
                }
                else
                {
                    ErrorReporting.Report("LoginProcessingVM->_tModelContext_SyncCompleted", 0, "", e);
                }
                // The login ends as failed, so the view leaves the loading screen.
                _tModelContext.SyncProgress -= new RaltalioModel.SyncProgressHandler(_tModelContext_SyncProgress);
                if (this.OnLoginFailed != null)
                    this.OnLoginFailed.Invoke(false);
            }
        }
    }
}
