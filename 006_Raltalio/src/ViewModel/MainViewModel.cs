/*
 * Serves as the main window's view model, holding the open workspaces in an observable collection
 * whose default collection view marks the active one. Initialize stores the change log and
 * installs a MainContentViewModel as the only and active workspace. Its navigation changes resize
 * a captured Border by setting Grid.RowSpan and margin. The About command pushes an AboutViewModel
 * workspace, whose back event closes it and returns to the main content.
 * BorderMiddleBaseLoadedCommand must capture the Border before any navigation change arrives.
 */
using System;
using System.Windows.Data;
using Raltalio.DialogService;
using Raltalio.DialogService.FrameworkDialogs.OpenFile;
using System.ComponentModel;
using Raltalio.Model;

namespace Raltalio.ViewModel
{
    public class MainViewModel : WorkspaceViewModel
    {
        private readonly IDialogService dialogService;
        /// <summary>
        /// The default constructor supplies a factory that asks ServiceLocator for a dialog on
        /// every call.
        /// </summary>
        private readonly Func<IOpenFileDialog> openFileDialogFactory;
        private ChangeLog _log;
        private MainContentViewModel _mainContentViewModel;
        private ObservableCollectionEx<WorkspaceViewModel> _workspaces;

        public MainViewModel() : this(ServiceLocator.Resolve<IDialogService>(),
             () => { return ServiceLocator.Resolve<IOpenFileDialog>(); })
        {
        }

        public MainViewModel(IDialogService dialogService, Func<IOpenFileDialog> openFileDialogFactory)
        {
            this.dialogService = dialogService;
            this.openFileDialogFactory = openFileDialogFactory;
        }

        #region Initialization
        /// <summary>
        /// Initialize the MainViewModel instance.
        /// </summary>
        /// <remarks>
        /// Stores the change log and loads the main content view as the active workspace.
        /// </remarks>
        public void Initialize(ChangeLog log)
        {
            // This must be set before LoadMainContentView, which passes _log to the new
            // MainContentViewModel.
            _log = log;
            LoadMainContentView();
        }

        /// <summary>
        /// Handlers are detached before references are dropped, so the main content and the
        /// workspaces no longer call back into this instance. This expects Workspaces to exist, as
        /// Initialize creates it.
        /// </summary>
        protected override void OnDispose()
        {
            base.OnDispose();
            _log = null;
            if (_mainContentViewModel != null)
            {
                _mainContentViewModel.CurrentNavigationChanged -= _mainContentViewModel_CurrentNavigationChanged;
            }
            _mainContentViewModel = null;

            // The change handler is removed before Clear, so clearing does not run
            // OnWorkspacesChanged.
            _workspaces.CollectionChanged -= OnWorkspacesChanged;
            _workspaces.Clear();
            _workspaces = null;

            Memory.FlushMemory();
        }

        /// <summary>
        /// Load the instance of the MainContentViewModel so that it is the default currently 
        /// active workspace.
        /// </summary>
        private void LoadMainContentView()
        {
            _mainContentViewModel = new MainContentViewModel(dialogService, this, _log);
            _mainContentViewModel.CurrentNavigationChanged += new MainContentViewModel.CurrentNavigationChangedHandler(
               _mainContentViewModel_CurrentNavigationChanged);

            // Clear drops any earlier workspaces, so repeated Initialize calls leave a single main
            // content workspace.
            Workspaces.Clear();
            Workspaces.Add(_mainContentViewModel);
            SetActiveWorkspace(_mainContentViewModel);
        }
        #endregion


        #region Properties

        /// <summary>
        /// Gets the collection of open workspace.
        /// </summary>
        public ObservableCollectionEx<WorkspaceViewModel> Workspaces
        {
            get
            {
                // The collection is created on first access, with the change handler attached at
                // once, so every later addition gets its Closing hook.
                if (_workspaces == null)
                {
                    _workspaces = new ObservableCollectionEx<WorkspaceViewModel>();
                    _workspaces.CollectionChanged += OnWorkspacesChanged;
                }
                return _workspaces;
            }
        }

        #endregion

        #region Private Helpers

        private void _mainContentViewModel_CurrentNavigationChanged(EnumNavigate nav)
        {
            SetBorderMiddleBase(nav);
        }

        // when the items of the Workspaces collection changes, an event handler
        // is hooked onto the Closing event of the newly added item, and likewise
        // removed when the item is removed from the collection
        private void OnWorkspacesChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null && e.NewItems.Count != 0)
                foreach (WorkspaceViewModel workspace in e.NewItems)
                    workspace.Closing += OnWorkspaceClosing;

            if (e.OldItems != null && e.OldItems.Count != 0)
                foreach (WorkspaceViewModel workspace in e.OldItems)
                    workspace.Closing -= OnWorkspaceClosing;
        }

        // when a workspace raises its Closing event, remove it from the workspace collection
        private void OnWorkspaceClosing(object sender, EventArgs e)
        {
            WorkspaceViewModel workspaceVM = sender as WorkspaceViewModel;

            // The workspace is disposed before it is removed from Workspaces.
            workspaceVM.Dispose();

            Workspaces.Remove(workspaceVM);
        }

        private void SetActiveWorkspace(WorkspaceViewModel workspace)
        {
            try
            {
                // The default view is the one shared with bound controls, so moving its current
                // item makes the workspace the one shown.
                ICollectionView collectionView = CollectionViewSource.GetDefaultView(Workspaces);
                if (collectionView != null)
                    collectionView.MoveCurrentTo(workspace);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        #endregion


        #region MenuCommand

        #region AboutCommand
        private RelayCommand _aboutCommand;

        public RelayCommand AboutCommand
        {
            get
            {
                // Each read builds a new RelayCommand, so a value assigned through the setter is
                // replaced on the next read.
                _aboutCommand = new RelayCommand((param =>
                {
                    About(param);
                }));
                return _aboutCommand;
            }
            set
            {
                _aboutCommand = value;
            }
        }

        AboutViewModel _AboutViewModel;
        private void About(object param)
        {
            // Each call creates a new AboutViewModel, adds it as a workspace and activates it; its
            // OnBack handler undoes this.
            _AboutViewModel = new AboutViewModel();
            _AboutViewModel.OnBack += new EventHandler(_AboutViewModel_OnBack);
            Workspaces.Add(_AboutViewModel);
            SetActiveWorkspace(_AboutViewModel);
        }
        private void _AboutViewModel_OnBack(object sender, EventArgs e)
        {
            // It unsubscribes first, so this instance does not react to a further OnBack.
            _AboutViewModel.OnBack -= _AboutViewModel_OnBack;

            // IndexOf must find the About workspace, as About added it; its CloseCommand is then
            // run before disposal and removal.
            Workspaces[Workspaces.IndexOf(_AboutViewModel)].CloseCommand.Execute(null);

            _AboutViewModel.Dispose();
            Workspaces.Remove(_AboutViewModel);
            // Focus returns to the main content workspace.
            SetActiveWorkspace(_mainContentViewModel);
        }
        #endregion AboutCommand
        #endregion

        #region BorderMiddleBase

        /// <summary>
        /// Captured by BorderMiddleBaseLoadedCommand and null until then.
        /// </summary>
        public System.Windows.Controls.Border BorderMiddleBase { get; set; }//Grid.RowSpan
        #region BorderMiddleBaseLoadedCommand
        private RelayCommand _BorderMiddleBaseLoadedCommand;

        public RelayCommand BorderMiddleBaseLoadedCommand
        {
            get
            {
                // Built anew on each read, like AboutCommand.
                _BorderMiddleBaseLoadedCommand = new RelayCommand((param =>
                {
                    BorderMiddleBaseLoaded(param);
                }));
                return _BorderMiddleBaseLoadedCommand;
            }
            set
            {
                _BorderMiddleBaseLoadedCommand = value;
            }
        }
        private void BorderMiddleBaseLoaded(object param)
        {
            // param is expected to be the RoutedEventArgs of the Border's Loaded event; only a
            // Border source is stored.
            if (param != null && (param as System.Windows.RoutedEventArgs).OriginalSource != null
                && (param as System.Windows.RoutedEventArgs).OriginalSource is System.Windows.Controls.Border)
            {
                BorderMiddleBase = (param as System.Windows.RoutedEventArgs).OriginalSource as System.Windows.Controls.Border;
            }
        }
        #endregion

        private void SetBorderMiddleBase(EnumNavigate nav)
        {
            // Login, login processing, validation and About span three rows with a 5-unit bottom
            // margin. Dashboard screens span two rows with no bottom margin. Any other value
            // leaves the Border unchanged.
            switch (nav)
            {
                case EnumNavigate.Login:
                    BorderMiddleBase.SetValue(System.Windows.Controls.Grid.RowSpanProperty, 3);
                    BorderMiddleBase.Margin = new System.Windows.Thickness(5,0,5,5);
                    break;
                case EnumNavigate.LoginProcessing:
                    BorderMiddleBase.SetValue(System.Windows.Controls.Grid.RowSpanProperty, 3);
                    BorderMiddleBase.Margin = new System.Windows.Thickness(5, 0, 5, 5);
                    break;
                case EnumNavigate.Validation:
                    BorderMiddleBase.SetValue(System.Windows.Controls.Grid.RowSpanProperty, 3);
                    BorderMiddleBase.Margin = new System.Windows.Thickness(5, 0, 5, 5);
                    break;
                case EnumNavigate.About:
                    BorderMiddleBase.SetValue(System.Windows.Controls.Grid.RowSpanProperty, 3);
                    BorderMiddleBase.Margin = new System.Windows.Thickness(5, 0, 5, 5);
                    break;
                
                case EnumNavigate.DashboardMain:
                    BorderMiddleBase.SetValue(System.Windows.Controls.Grid.RowSpanProperty, 2);
                    BorderMiddleBase.Margin = new System.Windows.Thickness(5, 0, 5, 0);
                    break;
                case EnumNavigate.DashboardAutoFollowBack:
                    BorderMiddleBase.SetValue(System.Windows.Controls.Grid.RowSpanProperty, 2);
                    BorderMiddleBase.Margin = new System.Windows.Thickness(5, 0, 5, 0);
                    break;
                case EnumNavigate.DashboardUnFollowers:
                    BorderMiddleBase.SetValue(System.Windows.Controls.Grid.RowSpanProperty, 2);
                    BorderMiddleBase.Margin = new System.Windows.Thickness(5, 0, 5, 0);
                    break;
                case EnumNavigate.DashboardWUM:
                    BorderMiddleBase.SetValue(System.Windows.Controls.Grid.RowSpanProperty, 2);
                    BorderMiddleBase.Margin = new System.Windows.Thickness(5, 0, 5, 0);
                    break;
                case EnumNavigate.DashboardSettings:
                    BorderMiddleBase.SetValue(System.Windows.Controls.Grid.RowSpanProperty, 2);
                    BorderMiddleBase.Margin = new System.Windows.Thickness(5, 0, 5, 0);
                    break;
            }
        }
        #endregion /BorderMiddleBase
    }
}
