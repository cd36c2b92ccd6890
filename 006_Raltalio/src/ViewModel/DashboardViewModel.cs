/*
 * Runs the dashboard. It keeps the current page as the first item of an observable workspace
 * collection, switches between the main page and the auto-follow-back page when a navigation combo
 * box changes selection, and shows or hides three loading overlay Borders. The view hands over the
 * combo box and the Borders through Loaded commands. Home, previous and next work by setting the
 * combo's SelectedIndex, whose SelectionChanged command then calls Navigate. A repeating timer
 * started in the constructor syncs through the shared model and saves the results locally.
 * OnDispose releases the commands, child view models, timer and collection.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using System.Windows.Automation;
using System.Windows.Automation.Peers;
using System.Threading;
using System.Timers;

using Raltalio;
using Raltalio.Common;
using Raltalio.DialogService;
using Raltalio.ErrorReporter;
using Raltalio.Model;
using Raltalio.Model.Common;
using Raltalio.Model.RaltalioServiceRef;
using Raltalio.Common.Vars;
using Raltalio.DAL;
using Raltalio.View;

namespace Raltalio.ViewModel
{
    /// <summary>
    /// Inherits from WorkspaceViewModel, the same base as the child pages it hosts in Workspaces.
    /// </summary>
    public class DashboardViewModel : WorkspaceViewModel
    {
        #region Constructor

        /// <summary>
        /// Raised at the end of Signout, after the current page has been asked to close. The sender
        /// is this view model and the arguments are EventArgs.Empty.
        /// </summary>
        public event EventHandler OnSignout;

        /// <summary>
        /// The log, the user record and UserEntities are kept for DashboardMainViewModel. The
        /// dialog service, owner, model context, UserEntities and the user's tid_auth_user are kept
        /// for DashboardAutoFollowBackViewModel.
        /// </summary>
        public DashboardViewModel(IDialogService dialogService, object ownerViewModel, ChangeLog log, RaltalioModel tModelContext, master_users auth_user, AppEntities appe, UserEntities usere)
        {
            this._log = log;
            this.dialogService = dialogService;
            this.ownerViewModel = ownerViewModel;
            this._authUser = auth_user;
            this._appe = appe;
            this._usere = usere;
            this._tModelContext = tModelContext;

            // Navigate never targets None, so starting here lets the first request for any page
            // pass its CurrentNav != nav check.
            this.CurrentNav = EnumNavigate.None;

            // 1800000 ms is 30 minutes. With AutoReset the Elapsed event repeats every 30 minutes,
            // and the first one comes 30 minutes after construction, not at once.
            // System.Timers.Timer raises Elapsed on a thread-pool thread unless a
            // SynchronizingObject is set, so Sync is called off the UI thread.
            this.tmrSync = new System.Timers.Timer(1800000);
            this.tmrSync.AutoReset = true;
            this.tmrSync.Elapsed += new System.Timers.ElapsedEventHandler(tmrSync_Elapsed);
            this.tmrSync.Start();
        }
        #endregion // Constructor
        #region Properties
        #region Workspaces
        /// <summary>
        /// Returns the collection of available workspaces to display.
        /// A 'workspace' is a ViewModel that can request to be closed.
        /// </summary>
        public ObservableCollectionEx<WorkspaceViewModel> Workspaces
        {
            // Created lazily on first read. The CollectionChanged handler is attached once, here,
            // so every workspace later added or removed has its Closing event hooked or unhooked.
            get
            {
                if (_workspaces == null)
                {
                    _workspaces = new ObservableCollectionEx<WorkspaceViewModel>();
                    _workspaces.CollectionChanged += OnWorkspacesChanged;
                }

                return _workspaces;
            }
        }
        #endregion // Workspaces
        #region LoadingText
        /// <summary>
        /// Returns the GeneralLoadingText of the selected Button.  
        /// </summary>
        public string GeneralLoadingText
        {
            get { return _GeneralLoadingText; }
            set
            {
                _GeneralLoadingText = value;
                // Notifies bindings on every set, even when the new text equals the old.
                base.OnPropertyChanged("GeneralLoadingText");
            }
        }
        #endregion // LoadingText
        #region PauseResumeFollowButtonContent
        /// <summary>
        /// Returns the PauseResumeFollowButtonContent of the selected Button.  
        /// </summary>
        public string PauseResumeFollowButtonContent
        {
            // The button text doubles as the pause state. PauseResumeFollow lower-cases it and
            // compares it with "pause" to decide whether to pause or resume, so changing the
            // displayed words changes that logic.
            get { return _PauseResumeFollowButtonContent; }
            set
            {
                _PauseResumeFollowButtonContent = value;
                base.OnPropertyChanged("PauseResumeFollowButtonContent");
            }
        }
        #endregion // PauseResumeFollowButtonContent
        #region LoadingAFBLine01
        /// <summary>
        /// Returns the LoadingAFBLine01 of the selected Button.  
        /// </summary>
        public string LoadingAFBLine01
        {
            // Set by LoadProcessing while following, to "Following... @name" for the current
            // account. LoadingAFBLine02 holds the "done/total" counter.
            get { return _LoadingAFBLine01; }
            set
            {
                _LoadingAFBLine01 = value;
                base.OnPropertyChanged("LoadingAFBLine01");
            }
        }
        #endregion // LoadingAFBLine01
        #region LoadingAFBLine02
        /// <summary>
        /// Returns the LoadingAFBLine02 of the selected Button.  
        /// </summary>
        public string LoadingAFBLine02
        {
            get { return _LoadingAFBLine02; }
            set
            {
                _LoadingAFBLine02 = value;
                base.OnPropertyChanged("LoadingAFBLine02");
            }
        }
        #endregion // LoadingAFBLine02

        /// <summary>
        /// Keeps track on which window / page that the user currently on as an enumerator
        /// </summary>
        EnumNavigate CurrentNav { get; set; }
        #region HomeCommand
        /// <summary>
        /// Returns the HomeCommand of the selected Button.  
        /// </summary>
        public RelayCommand HomeCommand
        {
            // Each read builds a new RelayCommand around LoadHome, stores it in the backing field
            // and returns it. A value assigned through the setter is replaced on the next read.
            get
            {
                // LoadHome only moves the combo to index 0. The page change itself comes from the
                // combo's SelectionChanged command.
                _HomeCommand = new RelayCommand(param => this.LoadHome());
                return _HomeCommand;
            }
            set
            {
                _HomeCommand = value;
            }
        }
        #endregion // HomeCommand
        #region NavigationPreviousCommand
        /// <summary>
        /// Returns the NavigationPreviousCommand of the selected Button.  
        /// </summary>
        public RelayCommand NavigationPreviousCommand
        {
            get
            {
                _NavigationPreviousCommand = new RelayCommand(param => this.NavigatePrevious(param));
                return _NavigationPreviousCommand;
            }
            set
            {
                _NavigationPreviousCommand = value;
            }
        }
        #endregion // NavigationPreviousCommand
        #region NavigationNextCommand
        /// <summary>
        /// Returns the NavigationNextCommand of the selected Button.  
        /// </summary>
        public RelayCommand NavigationNextCommand
        {
            get
            {
                _NavigationNextCommand = new RelayCommand(param => this.NavigateNext(param));
                return _NavigationNextCommand;
            }
            set
            {
                _NavigationNextCommand = value;
            }
        }
        #endregion // NavigationNextCommand
        #region SettingsCommand
        /// <summary>
        /// Returns the SettingsCommand of the selected Button.  
        /// </summary>
        public RelayCommand SettingsCommand
        {
            get
            {
                _SettingsCommand = new RelayCommand(param => this.LoadSettings(param));
                return _SettingsCommand;
            }
            set
            {
                _SettingsCommand = value;
            }
        }
        #endregion // SettingsCommand
        #region AutoFollowBackCommand
        /// <summary>
        /// Returns the AutoFollowBackCommand of the selected Button.  
        /// </summary>
        public RelayCommand AutoFollowBackCommand
        {
            get
            {
                // Unlike home, previous and next, this command calls Navigate directly through
                // LoadAFB instead of changing the combo selection.
                _AutoFollowBackCommand = new RelayCommand(param => this.LoadAFB(param));
                return _AutoFollowBackCommand;
            }
            set
            {
                _AutoFollowBackCommand = value;
            }
        }
        #endregion // AutoFollowBackCommand
        #region OnNavSelectionChanged
        /// <summary>
        /// Returns the OnNavSelectionChanged of the selected Button.  
        /// </summary>
        public RelayCommand OnNavSelectionChanged
        {
            get
            {
                // Bound to the combo's SelectionChanged. It expects the SelectionChangedEventArgs
                // as its parameter, which NavSelectionChanged reads.
                _OnNavSelectionChanged = new RelayCommand(param => this.NavSelectionChanged(param));
                return _OnNavSelectionChanged;
            }
            set
            {
                _OnNavSelectionChanged = value;
            }
        }
        #endregion // OnNavSelectionChanged
        #region cboNavigation
        /// <summary>
        /// Used to hold the selected Combo Box.  
        /// </summary>
        public ComboBox cboNavigation { get; set; }
        #endregion // cboNavigation
        #region NavigationComboLoadedCommand
        /// <summary>
        /// Returns the NavigationComboLoadedCommand of the selected Button.  
        /// </summary>
        public RelayCommand NavigationComboLoadedCommand
        {
            get
            {
                // Bound to the combo's Loaded event with RoutedEventArgs as parameter. This is
                // where cboNavigation is first captured, and LoadHome, NavigatePrevious and
                // NavigateNext rely on that.
                _NavigationComboLoadedCommand = new RelayCommand(param => this.NavigationComboLoaded(param));
                return _NavigationComboLoadedCommand;
            }
            set
            {
                _NavigationComboLoadedCommand = value;
            }
        }
        #endregion // NavigationComboLoadedCommand
        #region SignoutCommand
        /// <summary>
        /// Returns the SignoutCommand of the selected Button.  
        /// </summary>
        public RelayCommand SignoutCommand
        {
            get
            {
                _SignoutCommand = new RelayCommand(param => this.Signout(param));
                return _SignoutCommand;
            }
            set
            {
                _SignoutCommand = value;
            }
        }
        #endregion // SignoutCommand
        #region BorderLoadingMain
        /// <summary>
        /// This function is used to hold the BorderLoadingMain of the User.  
        /// </summary>
        public Border BorderLoadingMain { get; set; }
        #endregion // BorderLoadingMain
        #region BorderLoadingMainLoadedCommand
        /// <summary>
        /// Returns the BorderLoadingMainLoadedCommand of the selected Button.  
        /// </summary>
        public RelayCommand BorderLoadingMainLoadedCommand
        {
            get
            {
                // The three Border Loaded commands follow the same getter pattern. Each handler
                // captures its Border from the event's OriginalSource, and LoadProcessing later
                // shows or hides it.
                _BorderLoadingMainLoadedCommand = new RelayCommand(param => this.BorderLoadingMainLoaded(param));
                return _BorderLoadingMainLoadedCommand;
            }
            set
            {
                _BorderLoadingMainLoadedCommand = value;
            }
        }
        #endregion // BorderLoadingMainLoadedCommand
        #region BorderLoadingGeneral
        /// <summary>
        /// Stack to hold Border of the Authentication Progress Border  
        /// </summary>
        public Border BorderLoadingGeneral { get; set; }
        #endregion // BorderLoadingGeneral
        #region BorderLoadingGeneralLoadedCommand
        /// <summary>
        /// Returns the BorderLoadingGeneralLoadedCommand of the selected Button.  
        /// </summary>
        public RelayCommand BorderLoadingGeneralLoadedCommand
        {
            get
            {
                _BorderLoadingGeneralLoadedCommand = new RelayCommand(param => this.BorderLoadingGeneralLoaded(param));
                return _BorderLoadingGeneralLoadedCommand;
            }
            set
            {
                _BorderLoadingGeneralLoadedCommand = value;
            }
        }
        #endregion // BorderLoadingGeneralLoadedCommand
        #region BorderLoadingAFB
        /// <summary>
        /// This function is used to hold the BorderLoadingAFB of the User.  
        /// </summary>
        public Border BorderLoadingAFB { get; set; }
        #endregion // BorderLoadingAFB
        #region BorderLoadingAFBLoadedCommand
        /// <summary>
        /// Returns the BorderLoadingAFBLoadedCommand of the selected Button.  
        /// </summary>
        public RelayCommand BorderLoadingAFBLoadedCommand
        {
            get
            {
                _BorderLoadingAFBLoadedCommand = new RelayCommand(param => this.BorderLoadingAFBLoaded(param));
                return _BorderLoadingAFBLoadedCommand;
            }
            set
            {
                _BorderLoadingAFBLoadedCommand = value;
            }
        }
        #endregion // BorderLoadingAFBLoadedCommand
        #region PauseResumeFollowCommand
        /// <summary>
        /// Returns the PauseResumeFollowCommand of the selected Button.  
        /// </summary>
        public RelayCommand PauseResumeFollowCommand
        {
            get
            {
                // Bound to the pause/resume button. It acts only while the auto-follow-back page
                // is current.
                _PauseResumeFollowCommand = new RelayCommand(param => this.PauseResumeFollow(param));
                return _PauseResumeFollowCommand;
            }
            set
            {
                _PauseResumeFollowCommand = value;
            }
        }
        #endregion // PauseResumeFollowCommand
        #region CancelFollowCommand
        /// <summary>
        /// Returns the CancelFollowCommand of the selected Button.  
        /// </summary>
        public RelayCommand CancelFollowCommand
        {
            get
            {
                _CancelFollowCommand = new RelayCommand(param => this.CancelFollow(param));
                return _CancelFollowCommand;
            }
            set
            {
                _CancelFollowCommand = value;
            }
        }
        #endregion // CancelFollowCommand
        #endregion // Properties
        #region Methods
        /// <summary>
        /// Each command property read below goes through its getter, so the RelayCommand disposed
        /// is the one that getter builds at that moment. Assigning null through the setter then
        /// clears the backing field.
        /// </summary>
        protected override void OnDispose()
        {
            base.OnDispose();
            this._log = null;

            #region Commands
            HomeCommand.Dispose();
            HomeCommand = null;

            NavigationPreviousCommand.Dispose();
            NavigationPreviousCommand = null;

            NavigationNextCommand.Dispose();
            NavigationNextCommand = null;

            SettingsCommand.Dispose();
            SettingsCommand = null;

            AutoFollowBackCommand.Dispose();
            AutoFollowBackCommand = null;

            OnNavSelectionChanged.Dispose();
            OnNavSelectionChanged = null;

            NavigationComboLoadedCommand.Dispose();
            NavigationComboLoadedCommand = null;

            SignoutCommand.Dispose();
            SignoutCommand = null;

            // The Border properties are plain references to view elements. Setting them to null
            // only drops this view model's hold on them.
            BorderLoadingMain = null;
            BorderLoadingMainLoadedCommand.Dispose();
            BorderLoadingMainLoadedCommand = null;

            BorderLoadingGeneral = null;
            BorderLoadingGeneralLoadedCommand.Dispose();
            BorderLoadingGeneralLoadedCommand = null;

            BorderLoadingAFB=null;
            BorderLoadingAFBLoadedCommand.Dispose();
            BorderLoadingAFBLoadedCommand = null;

            PauseResumeFollowCommand.Dispose();
            PauseResumeFollowCommand = null;

            CancelFollowCommand.Dispose();
            CancelFollowCommand = null;
            #endregion // Commands

            this.cboNavigation = null;

            if (this._dashMainViewModel != null)
            {
                // Unhooked before disposal so the disposed main page can no longer reach
                // _dashMainViewModel_OnViewChange.
                this._dashMainViewModel.OnViewChange -= _dashMainViewModel_OnViewChange;

                this._dashMainViewModel.Dispose();
                this._dashMainViewModel = null;
            }

            if (this._dashAutoFollowBackViewModel != null)
            {
                this._dashAutoFollowBackViewModel.Dispose();
                this._dashAutoFollowBackViewModel = null;
            }

            if (this.tmrSync != null)
            {
                // Stopped and disposed so the 30-minute sync does not keep running for this
                // dashboard.
                tmrSync.Stop();
                tmrSync.Dispose();
                tmrSync = null;
            }

            if (_workspaces != null)
            {
                // The handler is removed before Clear, so clearing the collection does not pass
                // through OnWorkspacesChanged.
                _workspaces.CollectionChanged -= OnWorkspacesChanged;
                this._workspaces.Clear();
                this._workspaces = null;
            }

            //Memory Management
            Raltalio.Model.Memory.FlushMemory();
        }
        /// <summary>
        /// Added items get the Closing handler and removed items lose it. A page that raises
        /// Closing after it has been removed is therefore not handled again.
        /// </summary>
        private void OnWorkspacesChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null && e.NewItems.Count != 0)
            {
                foreach (WorkspaceViewModel workspace in e.NewItems)
                {
                    workspace.Closing += OnWorkspaceClosing;
                }                   
            }

            if (e.OldItems != null && e.OldItems.Count != 0)
            {
                foreach (WorkspaceViewModel workspace in e.OldItems)
                {
                    workspace.Closing -= OnWorkspaceClosing;
                }                   
            }
        }
        /// <summary>
        /// A closing workspace is disposed first and then removed. The removal raises
        /// CollectionChanged, whose handler unhooks Closing from it. The sender must be a
        /// WorkspaceViewModel: any other sender becomes null and Dispose throws.
        /// </summary>
        private void OnWorkspaceClosing(object sender, EventArgs e)
        {
            WorkspaceViewModel workspace = sender as WorkspaceViewModel;
            workspace.Dispose();
            this.Workspaces.Remove(workspace);
        }

        void SetActiveWorkspace(WorkspaceViewModel workspace)
        {
            try
            {
                // Uses the default view WPF shares for this collection. Moving its current item
                // changes which page the controls bound to Workspaces treat as selected.
                ICollectionView collectionView = CollectionViewSource.GetDefaultView(this.Workspaces);
                if (collectionView != null)
                    collectionView.MoveCurrentTo(workspace);
                collectionView.Refresh();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        private void LoadWorkspace(WorkspaceViewModel workspace)
        {
            // Only Workspaces[0] is closed, through its CloseCommand. When that raises Closing,
            // OnWorkspaceClosing disposes and removes it before the new page is added.
            if (this.Workspaces.Count > 0 && this.Workspaces[0] != null)
            {
                this.Workspaces[0].CloseCommand.Execute(null);
            }

            this.Workspaces.Add(workspace);
            this.SetActiveWorkspace(workspace);
        }
        private void LoadHome()
        {
            // Setting the index raises the combo's SelectionChanged, which routes to
            // NavSelectionChanged and on to Navigate. cboNavigation stays null until
            // NavigationComboLoaded or NavSelectionChanged has captured it.
            cboNavigation.SelectedIndex = 0;
        }
        private void NavigatePrevious(object param)
        {
            // Stops at the first item: at index 0 the selection is left alone, and any real move
            // reaches Navigate through SelectionChanged.
            if (cboNavigation.SelectedIndex > 0)
            {
                cboNavigation.SelectedIndex = cboNavigation.SelectedIndex - 1;
            }
        }
        private void NavigateNext(object param)
        {
            // Stops at the last item: with two items, index 1 leaves the selection alone.
            if (cboNavigation.SelectedIndex < cboNavigation.Items.Count-1)
            {
                cboNavigation.SelectedIndex = cboNavigation.SelectedIndex + 1;
            }
        }
        private void LoadSettings(object param)
        {
            // No settings page is loaded here. The command only shows an information message
            // through the dialog service.
            dialogService.ShowMessageBox(this.ownerViewModel, "Coming Soon...", "Raltalio", MessageBoxButton.OK, MessageBoxImage.Information);
        }
        private void LoadAFB(object param)
        {
            // Navigates directly, so the combo's selected item is not changed to match the
            // auto-follow-back page.
            this.Navigate(EnumNavigate.DashboardAutoFollowBack);
        }
        /// <summary>
        /// This method is used to determine what combo box has been selected
        /// </summary>
        /// <param name="param"></param>
        private void NavSelectionChanged(object param)
        {
            // The parameter must be the SelectionChangedEventArgs. The combo is captured again
            // from OriginalSource on every change, so cboNavigation follows whichever combo raised
            // it.
            SelectionChangedEventArgs parameters = param as SelectionChangedEventArgs;
            this.cboNavigation = parameters.OriginalSource as ComboBox;
            // Only the first newly selected item is used. A change that only removes a selection
            // adds no items and is ignored.
            if (parameters.AddedItems.Count > 0)
            {
                ComboBoxItem selected_item = parameters.AddedItems[0] as ComboBoxItem;
                // Pages are chosen by the ComboBoxItem's Name, compared case-sensitively. The XAML
                // names must match these strings exactly, including the capital W in
                // "cboAutoFolloWBack", and any other name does nothing.
                switch (selected_item.Name.ToString())
                {
                    case "cboDashboardMain":
                        this.Navigate(EnumNavigate.DashboardMain);
                        break;
                    case "cboAutoFolloWBack":
                        this.Navigate(EnumNavigate.DashboardAutoFollowBack);
                        break;
                    default:
                        break;
                }
            }
        }
        /// <summary>
        /// This function is used to hold the cboNavigation setup
        /// </summary>
        /// <param name="param"></param>
        private void NavigationComboLoaded(object param)
        {
            RoutedEventArgs parameters = param as RoutedEventArgs;
            cboNavigation = parameters.OriginalSource as ComboBox;
            // Once Signout has set is_signout, a later Loaded event on the combo no longer selects
            // index 0, so a reloaded view does not navigate again. Otherwise the first item is
            // selected and navigation starts through SelectionChanged.
            if (!is_signout)
            {
                cboNavigation.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Set by Signout. Nothing in this class sets it back to false.
        /// </summary>
        bool is_signout = false;
        private void Signout(object param)
        {
            this.is_signout = true;
            // The current page is closed first, and only then are listeners told through
            // OnSignout.
            if (this.Workspaces.Count > 0 && this.Workspaces[0] != null)
            {
                this.Workspaces[0].CloseCommand.Execute(null);
            }
            if (OnSignout != null) { OnSignout(this, EventArgs.Empty); }
        }
        private void BorderLoadingMainLoaded(object param)
        {
            // The nested checks skip the capture when there is no argument, no source, or a source
            // that is not a Border.
            if (param != null)
            {
                if ((param as System.Windows.RoutedEventArgs).OriginalSource != null)
                {
                    if ((param as System.Windows.RoutedEventArgs).OriginalSource is System.Windows.Controls.Border)
                    {
                        this.BorderLoadingMain = (param as System.Windows.RoutedEventArgs).OriginalSource as System.Windows.Controls.Border;
                        // Hides the overlays right after the main Border loads. The None case acts
                        // only if BorderLoadingGeneral and BorderLoadingAFB were captured earlier;
                        // if they load later, all three stay as the XAML set them.
                        this.LoadProcessing(EnumNavigateLoading.None, null, "");
                    }
                }
            }
        }
        private void BorderLoadingGeneralLoaded(object param)
        {
            if (param != null)
            {
                if ((param as System.Windows.RoutedEventArgs).OriginalSource != null)
                {
                    if ((param as System.Windows.RoutedEventArgs).OriginalSource is System.Windows.Controls.Border)
                    {
                        // Only stored here. LoadProcessing shows this Border for General loading
                        // and hides it for None.
                        this.BorderLoadingGeneral = (param as System.Windows.RoutedEventArgs).OriginalSource as System.Windows.Controls.Border;
                    }
                }
            }
        }

        #region BorderLoadingAFB 
        private void BorderLoadingAFBLoaded(object param)
        {
            if (param != null)
            {
                if ((param as System.Windows.RoutedEventArgs).OriginalSource != null)
                {
                    if ((param as System.Windows.RoutedEventArgs).OriginalSource is System.Windows.Controls.Border)
                    {
                        // Shown by LoadProcessing for DashboardAutoFollowBack_Follow, together
                        // with the main overlay.
                        this.BorderLoadingAFB = (param as System.Windows.RoutedEventArgs).OriginalSource as System.Windows.Controls.Border;
                    }
                }
            }
        }
        #endregion

        #region PauseResumeFollow
        private void PauseResumeFollow(object param)
        {
            switch (this.CurrentNav)
            {
                case EnumNavigate.DashboardAutoFollowBack:
                    #region DashboardAutoFollowBack

                    // Lower-casing lets "Pause" match too. For example, the text starts as
                    // "pause", so the first press sets "resume" and calls PauseFollow, and the
                    // next press sets "pause" and calls ResumeFollow.
                    if (PauseResumeFollowButtonContent.ToLower() == "pause")
                    {
                        PauseResumeFollowButtonContent = "resume";
                        // Navigate builds _dashAutoFollowBackViewModel before it sets CurrentNav
                        // to this page, so the field is filled when this case is reached through
                        // navigation.
                        this._dashAutoFollowBackViewModel.PauseFollow();
                    }
                    else
                    {
                        PauseResumeFollowButtonContent = "pause";
                        this._dashAutoFollowBackViewModel.ResumeFollow();
                    }

                    #endregion                    
                    break;
                default:
                    break;
            }
        }
        #endregion

        #region CancelFollow
        private void CancelFollow(object param)
        {
            switch (this.CurrentNav)
            {
                case EnumNavigate.DashboardAutoFollowBack:
                    #region DashboardAutoFollowBack
                    // Cancelling leaves PauseResumeFollowButtonContent as it is.
                    this._dashAutoFollowBackViewModel.CancelFollow();
                    #endregion           
                    break;
                default:
                    break;
            }
        }
        #endregion


        #region Private Methods

        #region tmrSync_Elapsed
        private void tmrSync_Elapsed(object sender, ElapsedEventArgs e)
        {
            this.Sync();
        }
        #endregion

        #region Sync
        private void Sync()
        {
            // Handlers are added on every call and removed once the sync ends. SyncCompleted
            // removes itself first, and SyncProgress is removed either in the failure branch or
            // when the local save completes.
            _tModelContext.SyncCompleted += _tModelContext_SyncCompleted;
            _tModelContext.SyncProgress += _tModelContext_SyncProgress;
            _tModelContext.Sync();
        }
        #endregion

        #region _tModelContext_SyncProgress
        void _tModelContext_SyncProgress(SyncProgressStatus status)
        {
        }
        #endregion

        #region _tModelContext_SyncCompleted
        void _tModelContext_SyncCompleted(bool is_completed, bool is_revoked, TwitterUser tUser, List<SnappedId> ids, string err_msg)
        {
            try
            {
                // Removed first so that a handler added by one Sync call runs for one completion
                // only.
                _tModelContext.SyncCompleted -= _tModelContext_SyncCompleted;
                if (is_completed == true)
                {
                    //Save to user db
                    DataAccessLayer.SaveTwitterUser(tUser, _usere);

                    //Save FF status to local db
                    DataAccessLayerRaw _localDAL = new DataAccessLayerRaw();
                    // A no-op progress handler kept in a variable only so the same delegate can be
                    // unsubscribed in handlerCompleted.
                    DataAccessLayerRaw.SyncFFProgressHandler handlerProgress = (int p, int r) => { };

                    // Declared as null before the lambda is assigned so the lambda can refer to
                    // itself to unsubscribe. C# does not allow a local to be read inside its own
                    // initializer.
                    EventHandler handlerCompleted = null;
                    handlerCompleted = (s, o) =>
                        {
                            // Runs when the local save finishes. It releases the model's progress
                            // handler, both local handlers and the data access object itself.
                            _tModelContext.SyncProgress -= _tModelContext_SyncProgress;
                            _localDAL.SyncFFProgress -= handlerProgress;
                            _localDAL.SyncFFCompleted -= handlerCompleted;
                            _localDAL.Dispose();
                            _localDAL = null;
                        };

                    _localDAL.SyncFFProgress += handlerProgress;
                    _localDAL.SyncFFCompleted += handlerCompleted;
                    // Passes the user's ID and the ids list to SyncFF. Completion comes back
                    // through SyncFFCompleted.
                    _localDAL.SyncFF(tUser.ID, ids);
                }
                else
                {
                    _tModelContext.SyncProgress -= _tModelContext_SyncProgress;

                    // When is_revoked is set, the user is asked to authenticate again. Otherwise
                    // the model's err_msg is shown if present, and a connection message if it is
                    // null or empty.
                    if (is_revoked == true)
                    {
                        dialogService.ShowMessageBox(this.ownerViewModel, "Unable to authenticate with twitter, please validate again.", MessageVars.msg_Caption, MessageBoxButton.OK, MessageBoxImage.Hand);
                    }
                    else
                    {
                        if (!string.IsNullOrEmpty(err_msg))
                        {
                            dialogService.ShowMessageBox(this.ownerViewModel, err_msg, MessageVars.msg_Caption, MessageBoxButton.OK, MessageBoxImage.Hand);
                        }
                        else
                        {
                            dialogService.ShowMessageBox(this.ownerViewModel, "Unable to connect twitter, please check your internet connection.", MessageVars.msg_Caption, MessageBoxButton.OK, MessageBoxImage.Hand);
                        }
                    }                   
                }
            }
            catch (Exception ex)
            {
                // Errors are reported with the user's ID and screen name when tUser is known,
                // otherwise with 0 and an empty name. Nothing is shown to the user.
                if (tUser != null)
                {
                    ErrorReporting.Report("LoginProcessingVM->_tModelContext_SyncCompleted", tUser.ID, tUser.ScreenName, ex);
                }
                else
                {
                    ErrorReporting.Report("LoginProcessingVM->_tModelContext_SyncCompleted", 0, "", ex);
                }
            }
        }
        #endregion

        #region Navigate
        /// <summary>
        /// This function is used to switch the dashboard to the requested page
        /// </summary>
        /// <param name="nav">EnumNavigate</param>
        private void Navigate(EnumNavigate nav)
        {
            try
            {
                // Selecting the page that is already current does nothing, so its view model is
                // not rebuilt.
                if (this.CurrentNav != nav)
                {
                    // On any real page change the old auto-follow-back page stops driving the
                    // overlays, including moves to pages that load no workspace.
                    if (this._dashAutoFollowBackViewModel != null)
                    {
                        this._dashAutoFollowBackViewModel.LoadProcessing -= LoadProcessing;
                    }

                    switch (nav)
                    {
                        case EnumNavigate.DashboardMain:
                            // A new main page view model is built each time. LoadWorkspace then
                            // closes the previous first workspace before adding this one.
                            this._dashMainViewModel = new DashboardMainViewModel(_log, _authUser, _usere);
                            this._dashMainViewModel.OnViewChange += _dashMainViewModel_OnViewChange;
                            this.CurrentNav = EnumNavigate.DashboardMain;
                            this.LoadWorkspace(this._dashMainViewModel);
                            break;
                        case EnumNavigate.DashboardAutoFollowBack:
                            this._dashAutoFollowBackViewModel = null;
                            this._dashAutoFollowBackViewModel = new DashboardAutoFollowBackViewModel(dialogService, ownerViewModel, _tModelContext, _usere, _authUser.tid_auth_user);
                            this._dashAutoFollowBackViewModel.LoadProcessing += LoadProcessing;
                            // Initialize runs after LoadProcessing is hooked, so loading updates
                            // raised during initialization reach the overlays.
                            this._dashAutoFollowBackViewModel.Initialize();
                            this.CurrentNav = EnumNavigate.DashboardAutoFollowBack;
                            this.LoadWorkspace(this._dashAutoFollowBackViewModel);
                            break;
                        // Unfollowers and Settings only record the current page. No workspace is
                        // loaded, so the previous page stays on screen.
                        case EnumNavigate.DashboardUnFollowers:
                            this.CurrentNav = EnumNavigate.DashboardUnFollowers;
                            break;
                        case EnumNavigate.DashboardSettings:
                            this.CurrentNav = EnumNavigate.DashboardSettings;
                            break;
                        default:
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                // Reported with user ID 0 and an empty screen name, then thrown on to the caller.
                ErrorReporting.Report("DashboardVM->Navigate", 0, "", ex);
                throw ex;
            }
        }
        #endregion

        /// <summary>
        /// This function is used to handle the loading processing
        /// </summary>
        /// <param name="nav">EnumNavigateLoading</param>
        /// <param name="UserState">Data from the worker</param>
        private void LoadProcessing(EnumNavigateLoading nav, object[] UserState, string custom_msg)
        {
            switch (nav)
            {
                case EnumNavigateLoading.None:
                    #region EnumNavigateLoading.None
                    // None hides all three overlays, but only when every Border has been captured.
                    // If any is missing it changes nothing.
                    if (this.BorderLoadingMain != null && this.BorderLoadingGeneral != null && this.BorderLoadingAFB!=null)
                    {
                        this.BorderLoadingMain.Visibility = Visibility.Collapsed;
                        this.BorderLoadingGeneral.Visibility = Visibility.Collapsed;
                        this.BorderLoadingAFB.Visibility = Visibility.Collapsed;
                    }
                    #endregion
                    break;
                case EnumNavigateLoading.General:
                    #region EnumNavigateLoading.General
                    // General and DashboardAutoFollowBack_Follow expect their Borders to have been
                    // captured already by the Loaded commands.
                    this.BorderLoadingMain.Visibility = Visibility.Visible;
                    this.BorderLoadingGeneral.Visibility = Visibility.Visible;
                    // The text changes only when UserState is null. An empty custom_msg gives the
                    // two-line default "Please wait" / "loading...", and any other custom_msg is
                    // shown as it is. With UserState present the previous text stays.
                    if (UserState == null)
                    {
                        if (custom_msg == "") { this.GeneralLoadingText = "Please wait" + Environment.NewLine + "loading..."; }
                        else { this.GeneralLoadingText = custom_msg; }
                    }
                    #endregion
                    break;
                case EnumNavigateLoading.DashboardAutoFollowBack_Follow:
                    #region EnumNavigateLoading.DashboardAutoFollowBack_Follow
                    this.BorderLoadingMain.Visibility = Visibility.Visible;
                    this.BorderLoadingAFB.Visibility = Visibility.Visible;

                    // UserState is read as {screen name, done, total}, so it needs at least three
                    // elements, with boxed ints at positions 1 and 2. For example, {"bob", 3, 10}
                    // gives "Following... @bob" and "3/10", and an empty name gives "Following...
                    // " with no @.
                    if (UserState != null && UserState.Count() > 0)
                    {
                        object[] state = UserState;
                        string loading_text = "Following... " + (state[0].ToString() == "" ? "" : "@" + state[0].ToString());
                        this.LoadingAFBLine01 = loading_text;
                        this.LoadingAFBLine02 = ((int)state[1]).ToString() + "/" + ((int)state[2]).ToString();
                    }

                    #endregion
                    break;
                default:
                    break;
            }
        }

        #region _dashMainViewModel_OnViewChange
        void _dashMainViewModel_OnViewChange(EnumNavigate nav)
        {
            // Unhooked at once, so only one view change from this main page view model is handled.
            this._dashMainViewModel.OnViewChange -= _dashMainViewModel_OnViewChange;
            //Load combobox by coding!
            switch (nav)
            {
                case EnumNavigate.DashboardAutoFollowBack:
                    // Index 1 is taken to be the auto-follow-back item. Setting it raises
                    // SelectionChanged, which navigates, keeping the combo and the page in step.
                    // Other requests are ignored.
                    this.cboNavigation.SelectedIndex = 1;
                    break;
                default:
                    break;
            }
        }
        #endregion

        #endregion // Private Helpers
        #endregion

        #region Fields

        private readonly IDialogService dialogService;
        private object ownerViewModel;
        private ChangeLog _log;
        private RaltalioModel _tModelContext;
        private master_users _authUser;
        private AppEntities _appe;
        private UserEntities _usere;
        /// <summary>
        /// Created and started in the constructor, and stopped and disposed in OnDispose.
        /// </summary>
        private System.Timers.Timer tmrSync;

        /// <summary>
        /// The two page view models. Each Navigate to a page replaces the matching field with a new
        /// instance.
        /// </summary>
        private DashboardMainViewModel _dashMainViewModel;
        private DashboardAutoFollowBackViewModel _dashAutoFollowBackViewModel;

        /// <summary>
        /// Backing fields for the command properties. Each getter overwrites its field on every
        /// read.
        /// </summary>
        private RelayCommand _HomeCommand;
        private RelayCommand _NavigationPreviousCommand;
        private RelayCommand _NavigationNextCommand;
        private RelayCommand _SettingsCommand;
        private RelayCommand _AutoFollowBackCommand;
        private RelayCommand _OnNavSelectionChanged;
        private RelayCommand _NavigationComboLoadedCommand;
        private RelayCommand _SignoutCommand;
        private RelayCommand _BorderLoadingMainLoadedCommand;
        private RelayCommand _BorderLoadingGeneralLoadedCommand;
        private RelayCommand _BorderLoadingAFBLoadedCommand;
        private RelayCommand _PauseResumeFollowCommand;
        private RelayCommand _CancelFollowCommand;

        private ObservableCollectionEx<WorkspaceViewModel> _workspaces;

        private string _GeneralLoadingText = "";
        private string _LoadingAFBLine01;
        private string _LoadingAFBLine02;
        /// <summary>
        /// Starts as "pause", which PauseResumeFollow treats as the running state.
        /// </summary>
        private string _PauseResumeFollowButtonContent = "pause";

        #endregion // Fields
    }
}
