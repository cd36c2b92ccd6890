/*
 * Drives a WPF screen that lists accounts following the signed-in user whom that user does not
 * follow back, and lets the user follow, exclude, block or restore them. Rows are read through an
 * entity context into AFBListCol. They are shown through one CollectionViewSource whose filter
 * switches between four views: all, likely bots, excluded and blocked. Rows without a screen name
 * stay out of the list until DoLookup sends up to 100 ids to the model and the completion handler
 * rebuilds the collection. Following runs one account at a time: each FollowCompleted callback
 * removes the queued entry and starts the next, so pause and cancel take effect between requests.
 * Long work is queued on the dispatcher and bracketed by ShowBusy and HideBusy, which raise
 * LoadProcessing for the owner to show or hide a busy overlay.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;
using Raltalio.View;
using Raltalio.View.ViewModel;
using Raltalio.Model;
using Raltalio.DAL;
using Raltalio.Model.RaltalioServiceRef;
using System.Windows.Media.Imaging;
using System.Windows.Documents;
using System.Diagnostics;
using System.Windows.Threading;
using Raltalio.ErrorReporter;
using Raltalio.DialogService;
using System.Threading;
using System.Timers;
using System.Linq.Expressions;
using Expression = System.Linq.Expressions.Expression;

namespace Raltalio.ViewModel
{
    /// <summary>
    /// Built with the shared model and entity context, then started by calling Initialize; the
    /// command properties are bound by the view.
    /// </summary>
    public class DashboardAutoFollowBackViewModel : WorkspaceViewModel
    {
        /// <summary>
        /// Delegate types that let the methods below be passed to Dispatcher.BeginInvoke with their
        /// argument lists.
        /// </summary>
        private delegate void deleInitialize();
        private delegate void deleDownloadImage();
        private delegate void deleRefreshFollowBackList(ENUMFollowBackType type = ENUMFollowBackType.All, bool force = false);
        private delegate void deleSetFocus();

        /// <summary>
        /// Entity context that holds the master_users_ff rows; edits to rows stay pending here
        /// until one of the SaveChanges calls in this class writes them.
        /// </summary>
        private UserEntities _usere;

        /// <summary>
        /// Id of the signed-in account; every database query in this class is limited to rows whose
        /// master_users.tid_auth_user equals it.
        /// </summary>
        private long _authTid;
        /// <summary>
        /// Model that runs Follow and Lookup and reports back through events; its credentials also
        /// label every error report.
        /// </summary>
        private RaltalioModel _tModelContext;

        private IDialogService dialogService;
        private object ownerViewModel;

        // Profile
        private ProfileViewModel _SelectedProfileViewModel;

        // Loaded User Profiles
        private CollectionViewSource _FollowBackList;
        /// <summary>
        /// Source for all four filtered views. LoadFF replaces it with a new collection from
        /// GetFollowBackAllQueryByScreenName, so rows without a screen name never appear in it.
        /// </summary>
        public MasterUsersFFCollection AFBListCol { get; set; }
        /// <summary>
        /// The single view over AFBListCol; which rows it shows depends on the filter attached in
        /// ProcessRefreshFollowBackList or in the lookup handler.
        /// </summary>
        public CollectionViewSource FollowBackList
        {
            get { return _FollowBackList; }
            set { _FollowBackList = value; OnPropertyChanged("FollowBackList"); }
        }

        //Profile Image
        public System.Windows.Media.ImageSource ProfileImage { get; set; }

        //Profile Sidebar
        public Nullable<bool> IsCheckAllChecked { get; set; }
        /// <summary>
        /// Toggle states for the four view buttons. They are auto-properties that raise nothing
        /// themselves, so bindings only see them through the notifications at the end of
        /// SetToggleViewButton.
        /// </summary>
        public Nullable<bool> ToggeleButtonIsCheckedAll { get; set; }
        public Nullable<bool> ToggeleButtonIsCheckedAllBots { get; set; }
        public Nullable<bool> ToggeleButtonIsCheckedAllExcluded { get; set; }
        public Nullable<bool> ToggeleButtonIsCheckedAllBlocked { get; set; }
        /// <summary>
        /// Action button visibilities, set only in SetToggleViewButton together with the toggles.
        /// </summary>
        public Visibility VisibilityExcludeSelected { get; set; }
        public Visibility VisibilityExcludeRestoreSelected { get; set; }
        public Visibility VisibilityBlockSelected { get; set; }
        public Visibility VisibilityBlockRestoreSelected { get; set; }
        public Visibility VisibilityFollowSelected { get; set; }
        public Visibility VisibilityProfileSelected { get; set; }

        // Selected Profile
        public ProfileViewModel SelectedProfileViewModel
        {
            get { return _SelectedProfileViewModel; }
            set { _SelectedProfileViewModel = value; OnPropertyChanged("SelectedProfileViewModel"); }
        }

        /// <summary>
        /// Counts recomputed by RefreshCounts, which explains what each one includes.
        /// </summary>
        public int TotalFollowBackCount { get; set; }
        public int TotalLoadedCount { get; set; }
        public int TotalCount { get; set; }

        //Change Filter Views
        private ENUMFollowBackType LastDisplayType { get; set; }

        //View Properties
        private object LastSelectedItem { get; set; }

        /// <summary>
        /// Raised to show or hide the busy overlay; nav None with null state means hide, and the
        /// follow loop passes a three-element state with its progress.
        /// </summary>
        public delegate void LoadProcessingEventHandler(EnumNavigateLoading nav, object[] UserState, string custom_msg);
        public event LoadProcessingEventHandler LoadProcessing;

        /// <summary>
        /// Only stores its arguments; no rows are loaded until Initialize is called.
        /// </summary>
        public DashboardAutoFollowBackViewModel(IDialogService dialogService, object ownerViewModel, RaltalioModel model, UserEntities usere, long auth_tid)
        {
            this.dialogService = dialogService;
            this.ownerViewModel = ownerViewModel;

            _usere = usere;
            _authTid = auth_tid;

            _tModelContext = model;
        }

        /// <summary>
        /// Shows the busy overlay, then queues ProcessInitialize at Background priority. WPF
        /// renders before running Background work, so the overlay can appear before the load
        /// occupies the UI thread.
        /// </summary>
        public void Initialize()
        {
            ShowBusy(EnumNavigateLoading.General);
            Dispatcher.BeginInvoke(DispatcherPriority.Background, new deleInitialize(ProcessInitialize));
        }

        /// <summary>
        /// Calls ResetCheckedState for this account before LoadFF reads any rows. It then sets
        /// LastDisplayType to None, so the following default refresh to All is not skipped as a
        /// repeat of the current view.
        /// </summary>
        public void ProcessInitialize()
        {
            DataAccessLayerRaw.ResetCheckedState(_authTid);
            LoadFF();
            LastDisplayType = ENUMFollowBackType.None;
            RefreshFollowBackList();
        }

        /// <summary>
        /// Saves pending row edits, then releases view state, the selected profile, the scroll
        /// timer and the follow queue, and finally calls FlushMemory. Any exception is caught and
        /// dropped, and the steps after the failing one do not run.
        /// </summary>
        protected override void OnDispose()
        {
            try
            {
                base.OnDispose();

                _usere.SaveChanges();

                ProfileImage = null;

                IsCheckAllChecked = null;
                ToggeleButtonIsCheckedAll = null;
                ToggeleButtonIsCheckedAllBots = null;
                ToggeleButtonIsCheckedAllExcluded = null;
                ToggeleButtonIsCheckedAllBlocked = null;

                LastSelectedItem = null;

                FollowBackList = null;
                if (AFBListCol != null)
                {
                    AFBListCol.Clear();
                    AFBListCol = null;
                }

                AFBListBox = null;
                AFBScrollViewer = null;

                if (SelectedProfileViewModel != null)
                {
                    SelectedProfileViewModel.Dispose();
                    SelectedProfileViewModel = null;
                }

                // The timer is non-null only while a scroll debounce is pending; its Elapsed
                // handler is detached before the timer is disposed.
                if (stmr != null)
                {
                    stmr.Elapsed -= new System.Timers.ElapsedEventHandler(stmr_Elapsed);
                    stmr.Dispose();
                    stmr = null;
                }

                if (IdsToFollow != null)
                {
                    IdsToFollow.Clear();
                    IdsToFollow = null;
                }

                Raltalio.Model.Memory.FlushMemory();
            }
            catch (Exception ex) { }
        }

        /// <summary>
        /// Forwards the request to LoadProcessing; with no subscriber attached nothing happens.
        /// </summary>
        private void ShowBusy(EnumNavigateLoading nav = EnumNavigateLoading.General, object[] UserState = null, string custom_msg = "")
        {
            if (LoadProcessing != null)
            {
                LoadProcessing(nav, UserState, custom_msg);
            }
        }

        /// <summary>
        /// Signals hide by sending EnumNavigateLoading.None with no state and an empty message.
        /// </summary>
        private void HideBusy()
        {
            if (LoadProcessing != null)
            {
                LoadProcessing(EnumNavigateLoading.None, null, "");
            }
        }

        #region LoadAll

        /// <summary>
        /// Builds a new collection from the screen-name query. FollowBackList.Source is not touched
        /// here, so callers must point the view at the new AFBListCol afterwards, as the lookup
        /// handler does.
        /// </summary>
        private void LoadFF()
        {
            AFBListCol = new MasterUsersFFCollection(GetFollowBackAllQueryByScreenName(), _usere);
        }

        #endregion

        /// <summary>
        /// Passes rows that are neither excluded nor blocked, where the other account follows the
        /// user and the user does not follow back. A completed follow sets is_auth_user_following,
        /// so the row drops out at the next Refresh.
        /// </summary>
        private bool FilterAll(object obj)
        {
            var x = obj as Raltalio.DAL.master_users_ff;
            if (!x.is_exclude_follow
                && !x.is_block_follow
                && x.is_user_following == true
                && x.is_auth_user_following == false)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Bot rule: the profile still uses a default image, or it has fewer than 10 statuses (9
        /// counts, 10 does not). As in FilterAll, only followers not yet followed back show, so a
        /// row disappears from this view after it is followed.
        /// </summary>
        private bool FilterBot(object obj)
        {
            var x = obj as Raltalio.DAL.master_users_ff;
            if (!x.is_exclude_follow
                && !x.is_block_follow
                && x.is_user_following == true
                && x.is_auth_user_following == false
                && (x.master_twitters.profile_image_url.Contains("/default_profile_")
                    || x.master_twitters.status_count < 10))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Passes excluded rows that are not also blocked. The follow-state fields are not tested
        /// here; only the query behind AFBListCol limits them. A row with both flags set appears in
        /// none of the four views, and the Exclude and Block actions clear the other flag when run
        /// from the opposite view.
        /// </summary>
        private bool FilterExcluded(object obj)
        {
            var x = obj as Raltalio.DAL.master_users_ff;
            if (x.is_exclude_follow && !x.is_block_follow)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Mirror of FilterExcluded: passes blocked rows that are not also excluded.
        /// </summary>
        private bool FilterBlocked(object obj)
        {
            var x = obj as Raltalio.DAL.master_users_ff;
            if (!x.is_exclude_follow && x.is_block_follow)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Updates the toggle buttons at once, even for a repeat request. A repeat of
        /// LastDisplayType without force only hides the overlay. Any other request shows the
        /// overlay and queues the rebuild at Background priority.
        /// </summary>
        private void RefreshFollowBackList(ENUMFollowBackType type = ENUMFollowBackType.All, bool force = false)
        {
            SetToggleViewButton(type);
            if (LastDisplayType == type && !force)
            {
                HideBusy();
                return;
            }
            else
            {
                ShowBusy(EnumNavigateLoading.General);
            }

            // This BeginInvoke overload takes the first argument on its own and the rest as an
            // array, so type and force reach the delegate in that order.
            Dispatcher.BeginInvoke(DispatcherPriority.Background, new deleRefreshFollowBackList(ProcessRefreshFollowBackList), type, new object[] { force });
        }

        /// <summary>
        /// Repeats the same-type check because two requests for one type can both be queued before
        /// either runs; the first sets LastDisplayType, and the second then stops here.
        /// </summary>
        private void ProcessRefreshFollowBackList(ENUMFollowBackType type = ENUMFollowBackType.All, bool force = false)
        {
            try
            {
                if (LastDisplayType == type && !force)
                {
                    HideBusy();
                    return;
                }

                // Writes pending row edits, such as exclude or restore flags, before the view is
                // rebuilt.
                _usere.SaveChanges(true);

                // A forced rebuild keeps the remembered row so the same account is reselected; a
                // change of view starts again from the first row.
                if (!force)
                {
                    LastSelectedItem = null;
                }

                if (FollowBackList == null)
                {
                    FollowBackList = new CollectionViewSource();
                }
                // CurrentChanged is detached while the source and filter change and reattached
                // afterwards, so the profile panel is not updated during the rebuild.
                if (FollowBackList.View != null)
                {
                    FollowBackList.View.CurrentChanged -= new EventHandler(View_CurrentChanged);
                }

                // The check-all box always starts unticked in a new view; the is_checked flags on
                // the rows themselves are left as they were.
                IsCheckAllChecked = false;
                OnPropertyChanged("IsCheckAllChecked");

                // Each case points the view at AFBListCol, adds the matching filter and records
                // the type. A value outside the four, such as None, leaves the source, the filter
                // and LastDisplayType unchanged.
                switch (type)
                {
                    case ENUMFollowBackType.All:
                        FollowBackList.Source = AFBListCol;
                        FollowBackList.View.Filter += new Predicate<object>(FilterAll);
                        LastDisplayType = ENUMFollowBackType.All;
                        break;

                    case ENUMFollowBackType.Bots:
                        FollowBackList.Source = AFBListCol;
                        FollowBackList.View.Filter += new Predicate<object>(FilterBot);
                        LastDisplayType = ENUMFollowBackType.Bots;
                        break;

                    case ENUMFollowBackType.Excluded:
                        FollowBackList.Source = AFBListCol;
                        FollowBackList.View.Filter += new Predicate<object>(FilterExcluded);
                        LastDisplayType = ENUMFollowBackType.Excluded;
                        break;

                    case ENUMFollowBackType.Blocked:
                        FollowBackList.Source = AFBListCol;
                        FollowBackList.View.Filter += new Predicate<object>(FilterBlocked);
                        LastDisplayType = ENUMFollowBackType.Blocked;
                        break;
                }

                FollowBackList.View.CurrentChanged += new EventHandler(View_CurrentChanged);

                // Starts a lookup when the view is empty or lookup-all mode is on. The longer
                // message appears only for an empty view, because in that case the overlay stays
                // up until the lookup path hides it.
                if (((ListCollectionView)FollowBackList.View).Count <= 0 | _lookupall == true)
                {
                    if (((ListCollectionView)FollowBackList.View).Count <= 0)
                    {
                        var loadingText = string.Format("Please wait{0}loading twitters...", System.Environment.NewLine);
                        ShowBusy(EnumNavigateLoading.General, null, loadingText);
                    }

                    DoLookup();
                }

                FollowBackList.View.Refresh();

                OnPropertyChanged("FollowBackList");

                // With nothing remembered, the first listed item becomes the row to reselect.
                // AFBListBox stays null until the list's Loaded command has run.
                if (AFBListBox != null && ((ListCollectionView)FollowBackList.View).Count > 0 && LastSelectedItem == null)
                {
                    LastSelectedItem = AFBListBox.Items[0];
                }

                // Rebind Selected Item to Profile Panel
                if (LastSelectedItem != null && FollowBackList.View.Contains(LastSelectedItem))
                {
                    // MoveCurrentTo raises CurrentChanged, which loads that row into the profile
                    // panel. Focus is queued at SystemIdle, the lowest dispatcher priority, so it
                    // runs after layout has generated the item containers.
                    FollowBackList.View.MoveCurrentTo(LastSelectedItem);
                    this.Dispatcher.BeginInvoke(DispatcherPriority.SystemIdle, new deleSetFocus(SetSelectedItemFocus));
                }
                else if (((ListCollectionView)FollowBackList.View).Count > 0 && LastSelectedItem == null && AFBListBox != null)
                {
                    // Fallback when no row is remembered: selecting index 0 through the ListBox
                    // makes the first row current.
                    AFBListBox.SelectedIndex = 0;
                    this.Dispatcher.BeginInvoke(DispatcherPriority.SystemIdle, new deleSetFocus(SetSelectedItemFocus));
                }
                RefreshCounts();

                // For an empty view the overlay is left up. DoLookup hides it when no lookup
                // starts, and the lookup handler hides it when one does.
                if (((ListCollectionView)FollowBackList.View).Count > 0)
                {
                    HideBusy();
                }
            }
            catch (Exception ex)
            {
                // Errors are reported with the signed-in account's id and screen name and then
                // rethrown to the caller; most handlers below follow the same pattern.
                ErrorReporting.Report("DashboardAFBVM->ProcessRefreshFollowBackList", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>
        /// In every view exactly one toggle is on. Excluded swaps the Exclude button for its
        /// restore button, and Blocked does the same for Block. Follow stays visible and Profile
        /// collapsed in all four. The default case keeps the old values but still raises all ten
        /// notifications.
        /// </summary>
        private void SetToggleViewButton(ENUMFollowBackType type)
        {
            switch (type)
            {
                case ENUMFollowBackType.All:
                    ToggeleButtonIsCheckedAll = true;
                    ToggeleButtonIsCheckedAllBlocked = false;
                    ToggeleButtonIsCheckedAllBots = false;
                    ToggeleButtonIsCheckedAllExcluded = false;

                    VisibilityExcludeSelected = Visibility.Visible;
                    VisibilityExcludeRestoreSelected = Visibility.Collapsed;
                    VisibilityBlockSelected = Visibility.Visible;
                    VisibilityBlockRestoreSelected = Visibility.Collapsed;
                    VisibilityFollowSelected = Visibility.Visible;
                    VisibilityProfileSelected = Visibility.Collapsed;
                    break;

                case ENUMFollowBackType.Bots:
                    ToggeleButtonIsCheckedAll = false;
                    ToggeleButtonIsCheckedAllBlocked = false;
                    ToggeleButtonIsCheckedAllBots = true;
                    ToggeleButtonIsCheckedAllExcluded = false;

                    VisibilityExcludeSelected = Visibility.Visible;
                    VisibilityExcludeRestoreSelected = Visibility.Collapsed;
                    VisibilityBlockSelected = Visibility.Visible;
                    VisibilityBlockRestoreSelected = Visibility.Collapsed;
                    VisibilityFollowSelected = Visibility.Visible;
                    VisibilityProfileSelected = Visibility.Collapsed;
                    break;

                case ENUMFollowBackType.Excluded:
                    ToggeleButtonIsCheckedAll = false;
                    ToggeleButtonIsCheckedAllBlocked = false;
                    ToggeleButtonIsCheckedAllBots = false;
                    ToggeleButtonIsCheckedAllExcluded = true;

                    VisibilityExcludeSelected = Visibility.Collapsed;
                    VisibilityExcludeRestoreSelected = Visibility.Visible;
                    VisibilityBlockSelected = Visibility.Visible;
                    VisibilityBlockRestoreSelected = Visibility.Collapsed;
                    VisibilityFollowSelected = Visibility.Visible;
                    VisibilityProfileSelected = Visibility.Collapsed;
                    break;

                case ENUMFollowBackType.Blocked:
                    ToggeleButtonIsCheckedAll = false;
                    ToggeleButtonIsCheckedAllBlocked = true;
                    ToggeleButtonIsCheckedAllBots = false;
                    ToggeleButtonIsCheckedAllExcluded = false;

                    VisibilityExcludeSelected = Visibility.Visible;
                    VisibilityExcludeRestoreSelected = Visibility.Collapsed;
                    VisibilityBlockSelected = Visibility.Collapsed;
                    VisibilityBlockRestoreSelected = Visibility.Visible;
                    VisibilityFollowSelected = Visibility.Visible;
                    VisibilityProfileSelected = Visibility.Collapsed;
                    break;

                default:
                    break;
            }

            OnPropertyChanged("ToggeleButtonIsCheckedAll");
            OnPropertyChanged("ToggeleButtonIsCheckedAllBlocked");
            OnPropertyChanged("ToggeleButtonIsCheckedAllBots");
            OnPropertyChanged("ToggeleButtonIsCheckedAllExcluded");
            OnPropertyChanged("VisibilityExcludeSelected");
            OnPropertyChanged("VisibilityExcludeRestoreSelected");
            OnPropertyChanged("VisibilityBlockSelected");
            OnPropertyChanged("VisibilityBlockRestoreSelected");
            OnPropertyChanged("VisibilityFollowSelected");
            OnPropertyChanged("VisibilityProfileSelected");
        }

        /// <summary>
        /// Keeps the profile panel on the current row. The first time, the ProfileViewModel is
        /// created through the field, so no change is raised until the final notification; later
        /// rows only swap its Profile. With no current row the profile is cleared and check-all is
        /// unticked.
        /// </summary>
        private void View_CurrentChanged(object sender, EventArgs e)
        {
            try
            {
                if (FollowBackList != null && FollowBackList.View != null && FollowBackList.View.CurrentItem != null)
                {
                    if (_SelectedProfileViewModel == null)
                    {
                        _SelectedProfileViewModel = new ProfileViewModel((FollowBackList.View.CurrentItem as Raltalio.DAL.master_users_ff).master_twitters);
                    }
                    else
                    {
                        SelectedProfileViewModel.Profile = (FollowBackList.View.CurrentItem as Raltalio.DAL.master_users_ff).master_twitters;
                    }
                }

                if (FollowBackList != null && FollowBackList.View != null && FollowBackList.View.CurrentItem == null)
                {
                    if (_SelectedProfileViewModel != null)
                    {
                        SelectedProfileViewModel.Profile = null;
                    }
                    IsCheckAllChecked = false;
                    OnPropertyChanged("IsCheckAllChecked");
                }

                OnPropertyChanged("SelectedProfileViewModel");
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->View_CurrentChanged", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>
        /// ContainerFromItem returns null when the list has no generated container for the item, as
        /// with virtualized rows off screen. In that case the view falls back to its first row and
        /// focuses that row's container if one exists.
        /// </summary>
        private void SetSelectedItemFocus()
        {
            try
            {
                if (LastSelectedItem != null)
                {
                    AFBListBox.ScrollIntoView(LastSelectedItem);
                    ListBoxItem cItem = (ListBoxItem)AFBListBox.ItemContainerGenerator.ContainerFromItem(LastSelectedItem);

                    if (cItem != null)
                    {
                        cItem.Focusable = true;
                        cItem.Focus();
                    }
                    else
                    {
                        FollowBackList.View.MoveCurrentToPosition(0);
                        AFBListBox.ScrollIntoView(AFBListBox.SelectedItem);
                        cItem = (ListBoxItem)AFBListBox.ItemContainerGenerator.ContainerFromIndex(0);
                        if (cItem != null)
                        {
                            cItem.Focusable = true;
                            cItem.Focus();
                        }
                    }
                }
                else
                {
                    // Without a remembered row, the first row of a non-empty view is made current
                    // and focused.
                    if (((ListCollectionView)FollowBackList.View).Count > 0)
                    {
                        FollowBackList.View.MoveCurrentToPosition(0);
                        ListBoxItem cItem = (ListBoxItem)AFBListBox.ItemContainerGenerator.ContainerFromIndex(0);
                        if (cItem != null)
                        {
                            cItem.Focusable = true;
                            cItem.Focus();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->SetSelectedItemFocus", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
            }
        }

        /// <summary>
        /// Builds e =&gt; sel(e) == v1 | sel(e) == v2 | ... and reuses the selector's own
        /// parameter, so the body taken from valueSelector.Body stays bound to it. Each value
        /// becomes a constant typed as TValue. Example: values {3, 7, 9} give Or(e==3, Or(e==7,
        /// e==9)). A null selector or list throws. An empty list gives a lambda that is always
        /// false, since GetOrExpr needs at least one term.
        /// </summary>
        public static System.Linq.Expressions.Expression<Func<TElement, bool>> BuildContainsExpression<TElement, TValue>(
                    Expression<Func<TElement, TValue>> valueSelector, IEnumerable<TValue> values)
        {
            if (null == valueSelector)
            {
                throw new ArgumentNullException("valueSelector");
            }

            if (null == values)
            {
                throw new ArgumentNullException("values");
            }

            // Single throws unless the selector has exactly one parameter.
            ParameterExpression p = valueSelector.Parameters.Single();

            if (!values.Any())
            {
                ParameterExpression peq = Expression.Parameter(typeof(TElement), "e");
                return Expression.Lambda<Func<TElement, bool>>(Expression.Constant(false, typeof(bool)), peq);
            }

            var equals = values.Select(value => (Expression)Expression.Equal(valueSelector.Body,
                                                                                    Expression.Constant(value,
                                                                                                        typeof(TValue))));
            var body = GetOrExpr(equals.ToArray());

            return Expression.Lambda<Func<TElement, bool>>(body, p);
        }

        /// <summary>
        /// The Equal tests of BuildContainsExpression, joined with GetOrExpr and negated. An empty
        /// list yields an always-true predicate.
        /// </summary>
        public static System.Linq.Expressions.Expression<Func<TElement, bool>> BuildNotContainsExpression<TElement, TValue>(
            Expression<Func<TElement, TValue>> valueSelector, IEnumerable<TValue> values)
        {
            if (null == valueSelector)
            {
                throw new ArgumentNullException("valueSelector");
            }

            if (null == values)
            {
                throw new ArgumentNullException("values");
            }

            ParameterExpression p = valueSelector.Parameters.Single();

            if (!values.Any())
            {
                ParameterExpression peq = Expression.Parameter(typeof(TElement), "e");
                return Expression.Lambda<Func<TElement, bool>>(Expression.Constant(true, typeof(bool)), peq);
            }

            var equals = values.Select(value => (Expression)Expression.Equal(valueSelector.Body,
                                                                                    Expression.Constant(value,
                                                                                                        typeof(TValue))));
            var body = Expression.Not(GetOrExpr(equals.ToArray()));

            return Expression.Lambda<Func<TElement, bool>>(body, p);
        }

        /// <summary>
        /// Needs at least one expression. Both builders return early for an empty list, so it is
        /// never reached with none.
        /// </summary>
        private static Expression GetOrExpr(IEnumerable<Expression> exprList)
        {
            return GetOrExpr(exprList, 0, exprList.Count() - 1);
        }

        /// <summary>
        /// Splits the index range at mid = (start + end - 1) / 2 and joins the two halves with Or,
        /// which on bool operands is a logical or that evaluates both sides. Trace for 0..3: mid is
        /// 1, giving Or(Or(e0, e1), Or(e2, e3)); for 0..2, mid is 0, giving Or(e0, Or(e1, e2)).
        /// Nesting depth grows with log2 of the count, about 7 levels for 100 terms, rather than
        /// with the count.
        /// </summary>
        private static Expression GetOrExpr(IEnumerable<Expression> exprList, int startIndex, int endIndex)
        {
            if (startIndex == endIndex)
            {
                return exprList.ElementAt(startIndex);
            }

            var front = startIndex;
            var mid = ((startIndex + endIndex) - 1) / 2;
            var mid2 = mid + 1;
            var end = endIndex;

            return Expression.Or(GetOrExpr(exprList, front, mid), GetOrExpr(exprList, mid2, end));
        }

        /// <summary>
        /// Downloads the current row's profile image into memory in reads of up to 1000 bytes,
        /// stopping when Read returns 0. It then decodes a copy of the bytes into a BitmapImage. A
        /// decode failure sets ProfileImage to null. Errors inside the read block are reported and
        /// not thrown. The ProfileImage change is raised only after the download has finished.
        /// </summary>
        private void DownloadImageMemoryStreamTmr()
        {
            string imageUrl = "";

            if (FollowBackList.View != null && FollowBackList.View.CurrentItem != null)
            {
                imageUrl = (FollowBackList.View.CurrentItem as Raltalio.DAL.master_users_ff).master_twitters.profile_image_url;
            }

            // An empty or blank URL, including the case with no current row, ends the method
            // before any request is made.
            if (string.IsNullOrEmpty(imageUrl.Trim())) return;

            var req = (HttpWebRequest)WebRequest.Create(imageUrl);
            req.KeepAlive = false;

            System.IO.MemoryStream memoryStream = new System.IO.MemoryStream();

            using (var response = (HttpWebResponse)req.GetResponse())
            {
                System.IO.Stream stream = null;

                byte[] buf = new byte[1000];
                int byteRead = 0;
                try
                {
                    stream = req.GetResponse().GetResponseStream();
                    do
                    {
                        byteRead = stream.Read(buf, 0, 1000);
                        memoryStream.Write(buf, 0, byteRead);
                    } while (byteRead != 0);
                    stream.Close();
                    try
                    {
                        BitmapImage biImg = new BitmapImage();
                        biImg.BeginInit();
                        biImg.StreamSource = new System.IO.MemoryStream(memoryStream.ToArray());
                        biImg.EndInit();
                        //fill property of used ViewModel   
                        ProfileImage = biImg;
                    }
                    catch (Exception ex)
                    {
                        ProfileImage = null;
                    }
                    OnPropertyChanged("ProfileImage");
                }
                catch (Exception ex)
                {
                    ErrorReporting.Report("DashboardAFBVM->DownloadImageMemoryStreamTmr", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                }
                finally
                {
                    stream = null;
                    req.Abort();
                    req = null;
                }

                memoryStream = null;
            }
        }

        #region Commands

        #region LoadAllCommand

        private RelayCommand _LoadAllCommand;
        /// <summary>
        /// Each read creates a new RelayCommand that calls LoadAll with the command parameter;
        /// every command property below works the same way.
        /// </summary>
        public RelayCommand LoadAllCommand
        {
            get
            {
                _LoadAllCommand = new RelayCommand(
                    (param) => this.LoadAll(param)
                );

                return _LoadAllCommand;
            }
            set
            {
                _LoadAllCommand = value;
            }
        }

        /// <summary>
        /// Switches to the All view; if All is already shown, only the overlay is hidden.
        /// </summary>
        private void LoadAll(object param)
        {
            RefreshFollowBackList(ENUMFollowBackType.All);
        }

        #endregion

        #region LoadBotsCommand

        private RelayCommand _LoadBotsCommand;
        public RelayCommand LoadBotsCommand
        {
            get
            {
                _LoadBotsCommand = new RelayCommand(
                    (param) => this.LoadBots(param)
                );

                return _LoadBotsCommand;
            }
            set
            {
                _LoadBotsCommand = value;
            }
        }

        /// <summary>
        /// Switches to the Bots view, where FilterBot applies.
        /// </summary>
        private void LoadBots(object param)
        {
            RefreshFollowBackList(ENUMFollowBackType.Bots);
        }

        #endregion

        #region LoadExcludedCommand

        private RelayCommand _LoadExcludedCommand;
        public RelayCommand LoadExcludedCommand
        {
            get
            {
                _LoadExcludedCommand = new RelayCommand(
                    (param) => this.LoadExcluded(param)
                );

                return _LoadExcludedCommand;
            }
            set
            {
                _LoadExcludedCommand = value;
            }
        }

        /// <summary>
        /// Switches to the Excluded view; DoLookup does nothing while this view is shown.
        /// </summary>
        private void LoadExcluded(object param)
        {
            RefreshFollowBackList(ENUMFollowBackType.Excluded);
        }

        #endregion

        #region LoadBlockedCommand

        private RelayCommand _LoadBlockedCommand;
        public RelayCommand LoadBlockedCommand
        {
            get
            {
                _LoadBlockedCommand = new RelayCommand(
                    (param) => this.LoadBlocked(param)
                );

                return _LoadBlockedCommand;
            }
            set
            {
                _LoadBlockedCommand = value;
            }
        }

        /// <summary>
        /// Switches to the Blocked view; as with Excluded, lookups do not run here.
        /// </summary>
        private void LoadBlocked(object param)
        {
            RefreshFollowBackList(ENUMFollowBackType.Blocked);
        }

        #endregion

        #region HyperlinkClickCommand

        private RelayCommand _HyperlinkClickCommand;
        public RelayCommand HyperlinkClickCommand
        {
            get
            {
                _HyperlinkClickCommand = new RelayCommand(
                    (param) => this.HyperlinkClick(param)
                );

                return _HyperlinkClickCommand;
            }
            set
            {
                _HyperlinkClickCommand = value;
            }
        }

        /// <summary>
        /// Expects the routed event args of a click. Only a click whose original source is a
        /// Hyperlink opens its NavigateUri, through Process.Start, which hands the address to the
        /// system's default handler.
        /// </summary>
        private void HyperlinkClick(object param)
        {
            if ((param as RoutedEventArgs).OriginalSource is Hyperlink)
            {
                Hyperlink hyperlink = (param as RoutedEventArgs).OriginalSource as Hyperlink;
                Process.Start(hyperlink.NavigateUri.AbsoluteUri.Trim());
            }
        }

        #endregion

        #region Lookup

        private RelayCommand _LookupAllCommand;
        public RelayCommand LookupAllCommand
        {
            get
            {
                _LookupAllCommand = new RelayCommand(
                    (param) => this.LookupAllIds(param)
                );
                return _LookupAllCommand;
            }
            set
            {
                _LookupAllCommand = value;
            }
        }

        /// <summary>
        /// Lookup-all mode. While it is true, DoLookup fetches a batch on every call regardless of
        /// scroll position, and ProcessRefreshFollowBackList calls DoLookup even for a non-empty
        /// view. DoLookup turns it off once no rows without a screen name remain.
        /// </summary>
        private bool _lookupall = false;

        /// <summary>
        /// Turns the mode on and starts the first batch right away; later batches come from
        /// refreshes and scroll pauses.
        /// </summary>
        private void LookupAllIds(object param)
        {
            _lookupall = true;
            DoLookup();
        }

        #endregion

        #region CheckAllChecked

        private RelayCommand _CheckAllCheckedCommand;
        public RelayCommand CheckAllCheckedCommand
        {
            get
            {
                _CheckAllCheckedCommand = new RelayCommand(
                    (param) => this.CheckAllChecked()
                );
                return _CheckAllCheckedCommand;
            }
            set
            {
                _CheckAllCheckedCommand = value;
            }
        }

        /// <summary>
        /// Ticks every row the current filter shows.
        /// </summary>
        private void CheckAllChecked()
        {
            CheckAllUsersInView();
        }

        #endregion

        #region CheckAllUnchecked

        private RelayCommand _CheckAllUncheckedCommand;
        public RelayCommand CheckAllUncheckedCommand
        {
            get
            {
                _CheckAllUncheckedCommand = new RelayCommand(
                    (param) => this.CheckAllUnchecked()
                );
                return _CheckAllUncheckedCommand;
            }
            set
            {
                _CheckAllUncheckedCommand = value;
            }
        }

        /// <summary>
        /// Unticks every checked row in AFBListCol, including rows hidden by the current filter.
        /// </summary>
        private void CheckAllUnchecked()
        {
            UncheckAllUsersInView();
        }

        #endregion

        #region Follow

        // Follow Selected profile.
        private RelayCommand _FollowSelectedCommand;
        public RelayCommand FollowSelectedCommand
        {
            get
            {
                _FollowSelectedCommand = new RelayCommand(
                    (param) => this.FollowSelected(param)
                );

                return _FollowSelectedCommand;
            }
            set
            {
                _FollowSelectedCommand = value;
            }
        }

        /// <summary>
        /// Queues the checked rows, or the current row when none are checked, and starts the follow
        /// loop. Checked rows come from the whole of AFBListCol, so rows ticked in another view are
        /// included. The Blocked view refuses with a message. Dictionary.Add throws if a tid is
        /// already queued, for example when a paused run still holds entries.
        /// </summary>
        private void FollowSelected(object param)
        {
            try
            {
                if (FollowBackList != null && FollowBackList.View.CurrentItem == null)
                {
                    return;
                }

                if (LastDisplayType == ENUMFollowBackType.Blocked)
                {
                    dialogService.ShowMessageBox(this.ownerViewModel, "Can't follow blocked users, please first unblock twitter(s) to follow", "Raltalio", MessageBoxButton.OK, MessageBoxImage.Exclamation);
                    return;
                }

                if (IdsToFollow == null)
                {
                    IdsToFollow = new Dictionary<long, string>();
                }

                ShowBusy(EnumNavigateLoading.General);

                //check if one or more check
                IEnumerable<Raltalio.DAL.master_users_ff> user_list = GetCheckedAllUsersQuery();

                //add tid and screenname
                if (user_list.Count() > 0)
                {
                    foreach (var user in user_list)
                    {
                        // A null screen name is stored as empty text; the value is only used for
                        // the progress display.
                        var user_screen_name = (user.master_twitters.screen_name == null) ? "" : user.master_twitters.screen_name;
                        IdsToFollow.Add(user.master_twitters.tid, user_screen_name);
                    }
                }
                else
                {
                    var user_screen_name = (((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).master_twitters.screen_name == null) ? "" : ((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).master_twitters.screen_name;
                    IdsToFollow.Add(((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).master_twitters.tid, user_screen_name);
                }

                HideBusy();

                // IdsToFollowCount keeps the starting total for the progress display while
                // IdsToFollow shrinks.
                IdsToFollowCount = IdsToFollow.Count;

                _is_pause_follow = false;
                _is_cancel_follow = false;

                Follow();
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->FollowSelected", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        #endregion

        #region FollowBackAllCommand

        private RelayCommand _FollowBackAllCommand;
        public RelayCommand FollowBackAllCommand
        {
            get
            {
                _FollowBackAllCommand = new RelayCommand(
                    (param) => this.FollowBackAll(param)
                );

                return _FollowBackAllCommand;
            }
            set
            {
                _FollowBackAllCommand = value;
            }
        }
        /// <summary>
        /// Follow queue keyed by account id, with the screen name as its value. The loop always
        /// sends the first entry returned by enumeration and removes that same first entry when its
        /// request completes.
        /// </summary>
        private Dictionary<long, string> IdsToFollow;
        private int IdsToFollowCount;
        private bool _is_follow_all = false;
        /// <summary>
        /// Pause and cancel flags. Follow reads them before each request, so they take effect only
        /// between requests.
        /// </summary>
        private bool _is_pause_follow = false;
        private bool _is_cancel_follow = false;

        /// <summary>
        /// Queues every database row matched by GetFollowBackAllQuery, not just the visible ones,
        /// and skips blocked and excluded rows. The query already leaves out pending protected
        /// requests and rows with tid 0. Only when the query finds nothing is the current row
        /// considered, under the same flag test.
        /// </summary>
        private void FollowBackAll(object param)
        {
            try
            {
                if (FollowBackList != null && FollowBackList.View.CurrentItem == null)
                {
                    return;
                }

                if (IdsToFollow == null)
                {
                    IdsToFollow = new Dictionary<long, string>();
                }

                ShowBusy(EnumNavigateLoading.General);

                IEnumerable<Raltalio.DAL.master_users_ff> user_list = GetFollowBackAllQuery();

                if (user_list.Count() > 0)
                {
                    foreach (var user in user_list)
                    {
                        if (!user.is_block_follow && !user.is_exclude_follow)
                        {
                            var user_screen_name = (user.master_twitters.screen_name == null) ? "" : user.master_twitters.screen_name;
                            IdsToFollow.Add(user.master_twitters.tid, user_screen_name);
                        }
                    }
                }
                else
                {
                    if (!((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).is_block_follow && !((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).is_exclude_follow)
                    {
                        var user_screen_name = (((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).master_twitters.screen_name == null) ? "" : ((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).master_twitters.screen_name;
                        IdsToFollow.Add(((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).master_twitters.tid, user_screen_name);
                    }
                }

                HideBusy();

                IdsToFollowCount = IdsToFollow.Count;

                _is_pause_follow = false;
                _is_cancel_follow = false;
                _is_follow_all = true;

                Follow();
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->FollowBackAll", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>
        /// One step of the loop. Cancel empties the queue and hides the overlay. Pause returns
        /// without sending a request and leaves the queue for ResumeFollow. Otherwise it reports
        /// progress and sends one follow for the first entry, and the completion handler calls
        /// Follow again. The handler is attached before the request, so a completion raised during
        /// the call still reaches it.
        /// </summary>
        private void Follow()
        {
            try
            {
                if (_is_cancel_follow)
                {
                    IdsToFollow.Clear();
                    HideBusy();
                    return;
                }

                if (_is_pause_follow)
                {
                    if (IdsToFollow.Count == 0)
                    {
                        HideBusy();
                    }
                    return;
                }

                if (IdsToFollow.Count > 0)
                {
                    // Progress state: the screen name being followed, the entries left including
                    // this one, and the total at the start. Example: with 5 queued and 2 done, it
                    // is [name, 3, 5].
                    object[] UserState = new object[3];
                    UserState[0] = IdsToFollow.FirstOrDefault().Value;
                    UserState[1] = IdsToFollow.Count;
                    UserState[2] = IdsToFollowCount;
                    ShowBusy(EnumNavigateLoading.DashboardAutoFollowBack_Follow, UserState);
                    _tModelContext.FollowCompleted += new RaltalioModel.FollowCompletedHandler(_tModelContext_FollowCompleted);
                    _tModelContext.Follow(IdsToFollow.FirstOrDefault().Key);
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->FollowBackAll", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>
        /// Detaches itself first, since Follow attaches a fresh handler for every request. It
        /// stores the returned profile when the call succeeded with a screen name. It then marks
        /// the row as followed back and unchecked, and as pending if the account is protected.
        /// Finally it saves, refreshes the counts, removes the first queue entry, and either
        /// continues the loop or resets pause and cancel and hides the overlay.
        /// </summary>
        private void _tModelContext_FollowCompleted(bool is_success, long user_id, TwitterUser tUser)
        {
            try
            {
                // remove event handler, otherwise it will be called more than once
                _tModelContext.FollowCompleted -= _tModelContext_FollowCompleted;

                if (is_success && tUser != null && tUser.ScreenName != null)
                {
                    var list_to_update = new List<TwitterUser>();
                    list_to_update.Add(tUser);
                    DataAccessLayerRaw.UpdateMasterTwitters(_authTid, list_to_update);
                    list_to_update.Clear();
                    list_to_update = null;
                }

                // This row update depends only on user_id being positive, not on is_success.
                if (user_id > 0)
                {
                    // Searched through the database query rather than AFBListCol, so rows that
                    // have no screen name are matched as well.
                    var q = GetFollowBackAllQuery().Where(m => m.master_twitters.tid == user_id).FirstOrDefault();

                    if (q != null)
                    {
                        //update auth user to following, (master_users_ff)
                        q.is_checked = false;
                        q.is_auth_user_following = true;

                        // A follow of a protected account is marked pending. Pending rows are left
                        // out of the screen-name query, GetFollowBackAllQuery and both counts.
                        if (q.master_twitters.is_protected == true)
                        {
                            //update is_protected_pending to true
                            q.is_protected_pending = true;
                        }
                    }
                }

                // Refresh reapplies the filter, so the followed row leaves the All and Bots views.
                FollowBackList.View.Refresh();
                _usere.SaveChanges();
                RefreshCounts();

                // Removes the first entry, which is the one Follow sent, rather than looking up
                // user_id.
                IdsToFollow.Remove(IdsToFollow.FirstOrDefault().Key);

                if (IdsToFollow.Count > 0)
                {
                    Follow();
                }
                else
                {
                    _is_pause_follow = false;
                    _is_cancel_follow = false;
                    HideBusy();
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->_tModelContext_FollowCompleted", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>
        /// Only sets the flag; the request already sent still completes, and Follow stops at its
        /// next step.
        /// </summary>
        public void PauseFollow()
        {
            _is_pause_follow = true;
        }

        /// <summary>
        /// Clears the flag and restarts the loop from the first queued entry.
        /// </summary>
        public void ResumeFollow()
        {
            _is_pause_follow = false;
            Follow();
        }

        /// <summary>
        /// Only sets the flag; Follow clears the queue at its next step, which comes after the
        /// current request completes.
        /// </summary>
        public void CancelFollow()
        {
            _is_cancel_follow = true;
        }

        #endregion

        #region ExcludeSelected

        // Exclude Selected profile.
        private RelayCommand _ExcludeSelectedCommand;
        public RelayCommand ExcludeSelectedCommand
        {
            get
            {
                _ExcludeSelectedCommand = new RelayCommand(
                    (param) => this.ExcludeSelected()
                );

                return _ExcludeSelectedCommand;
            }
            set
            {
                _ExcludeSelectedCommand = value;
            }
        }

        /// <summary>
        /// Marks the checked rows, or the current row when none are checked, as excluded. In the
        /// Blocked view it also clears their block flag, so they move to Excluded instead of
        /// leaving every view. Current then moves to the previous row when on the last row,
        /// otherwise to the next. Example: with 5 rows and current at index 4, current moves to 3.
        /// Edits are saved here only in the Blocked view; otherwise the next refresh or disposal
        /// saves them.
        /// </summary>
        private void ExcludeSelected()
        {
            try
            {
                // Refresh runs before the guard, so edits made since the last refresh are applied
                // before the current row is checked.
                FollowBackList.View.Refresh();
                if (FollowBackList != null && FollowBackList.View.CurrentItem == null)
                {
                    return;
                }

                ShowBusy(EnumNavigateLoading.General);

                IEnumerable<Raltalio.DAL.master_users_ff> user_list = GetCheckedAllUsersQuery();

                if (user_list.Count() > 0)
                {
                    foreach (var user in user_list)
                    {
                        if (LastDisplayType == ENUMFollowBackType.Blocked)
                        {
                            user.is_block_follow = false;
                        }

                        user.is_exclude_follow = true;
                        user.is_checked = false;
                    }
                }
                else
                {
                    if (LastDisplayType == ENUMFollowBackType.Blocked)
                        ((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).is_block_follow = false;
                    ((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).is_exclude_follow = true;
                }

                if (((ListCollectionView)FollowBackList.View).Count > 0 && FollowBackList.View.CurrentPosition == ((ListCollectionView)FollowBackList.View).Count - 1)
                {
                    FollowBackList.View.MoveCurrentToPrevious();
                }
                else
                {
                    FollowBackList.View.MoveCurrentToNext();
                }
                FollowBackList.View.Refresh();
                if (LastDisplayType == ENUMFollowBackType.Blocked)
                {
                    _usere.SaveChanges();
                }

                HideBusy();
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->ExcludeSelected", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        #endregion

        #region ExcludeRestoreSelected

        // Exclude Restore Selected profile.
        private RelayCommand _ExcludeRestoreSelectedCommand;
        public RelayCommand ExcludeRestoreSelectedCommand
        {
            get
            {
                _ExcludeRestoreSelectedCommand = new RelayCommand(
                    (param) => this.ExcludeRestoreSelected()
                );

                return _ExcludeRestoreSelectedCommand;
            }
            set
            {
                _ExcludeRestoreSelectedCommand = value;
            }
        }

        /// <summary>
        /// Clears the exclude flag on the checked rows or on the current row, so they return to the
        /// All view, then moves current in the same way as ExcludeSelected. Nothing is saved here;
        /// the next SaveChanges call writes the change.
        /// </summary>
        private void ExcludeRestoreSelected()
        {
            try
            {
                if (FollowBackList != null && FollowBackList.View.CurrentItem == null)
                {
                    return;
                }

                ShowBusy(EnumNavigateLoading.General);

                IEnumerable<Raltalio.DAL.master_users_ff> user_list = GetCheckedAllUsersQuery();
                if (user_list.Count() > 0)
                {
                    foreach (var user in user_list)
                    {
                        user.is_exclude_follow = false;
                        user.is_checked = false;
                    }
                }
                else
                {
                    ((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).is_exclude_follow = false;
                }

                if (((ListCollectionView)FollowBackList.View).Count > 0 && FollowBackList.View.CurrentPosition == ((ListCollectionView)FollowBackList.View).Count - 1)
                {
                    FollowBackList.View.MoveCurrentToPrevious();
                }
                else
                {
                    FollowBackList.View.MoveCurrentToNext();
                }
                FollowBackList.View.Refresh();

                HideBusy();
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->ExcludeRestoreSelected", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        #endregion

        #region BlockSelected

        // Block Selected profile.
        private RelayCommand _BlockSelectedCommand;
        public RelayCommand BlockSelectedCommand
        {
            get
            {
                _BlockSelectedCommand = new RelayCommand(
                    (param) => this.BlockSelected()
                );

                return _BlockSelectedCommand;
            }
            set
            {
                _BlockSelectedCommand = value;
            }
        }

        /// <summary>
        /// Mirror of ExcludeSelected for the block flag: in the Excluded view it also clears
        /// exclude. Unlike exclude, the result is saved every time.
        /// </summary>
        private void BlockSelected()
        {
            try
            {
                if (FollowBackList != null && FollowBackList.View.CurrentItem == null)
                {
                    return;
                }

                ShowBusy(EnumNavigateLoading.General);

                IEnumerable<Raltalio.DAL.master_users_ff> user_list = GetCheckedAllUsersQuery();

                if (user_list.Count() > 0)
                {
                    foreach (var user in user_list)
                    {
                        if (LastDisplayType == ENUMFollowBackType.Excluded)
                        {
                            user.is_exclude_follow = false;
                        }

                        user.is_block_follow = true;
                        user.is_checked = false;
                    }
                }
                else
                {
                    if (LastDisplayType == ENUMFollowBackType.Excluded)
                        ((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).is_exclude_follow = false;
                    ((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).is_block_follow = true;
                }

                if (((ListCollectionView)FollowBackList.View).Count > 0 && FollowBackList.View.CurrentPosition == ((ListCollectionView)FollowBackList.View).Count - 1)
                {
                    FollowBackList.View.MoveCurrentToPrevious();
                }
                else
                {
                    FollowBackList.View.MoveCurrentToNext();
                }
                FollowBackList.View.Refresh();

                _usere.SaveChanges();

                HideBusy();
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->BlockSelected", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        #endregion

        #region BlockRestoreSelected

        // Block Restore Selected profile.
        private RelayCommand _BlockRestoreSelectedCommand;
        public RelayCommand BlockRestoreSelectedCommand
        {
            get
            {
                _BlockRestoreSelectedCommand = new RelayCommand(
                    (param) => this.BlockRestoreSelected()
                );

                return _BlockRestoreSelectedCommand;
            }
            set
            {
                _BlockRestoreSelectedCommand = value;
            }
        }

        /// <summary>
        /// Clears the block flag on the checked rows or on the current row, moves current off the
        /// row, and saves.
        /// </summary>
        private void BlockRestoreSelected()
        {
            try
            {
                if (FollowBackList != null && FollowBackList.View.CurrentItem == null)
                {
                    return;
                }

                ShowBusy(EnumNavigateLoading.General);

                IEnumerable<Raltalio.DAL.master_users_ff> user_list = GetCheckedAllUsersQuery();
                if (user_list.Count() > 0)
                {
                    foreach (var user in user_list)
                    {
                        user.is_block_follow = false;
                        user.is_checked = false;
                    }
                }
                else
                {
                    ((Raltalio.DAL.master_users_ff)FollowBackList.View.CurrentItem).is_block_follow = false;
                }

                if (((ListCollectionView)FollowBackList.View).Count > 0 && FollowBackList.View.CurrentPosition == ((ListCollectionView)FollowBackList.View).Count - 1)
                {
                    FollowBackList.View.MoveCurrentToPrevious();
                }
                else
                {
                    FollowBackList.View.MoveCurrentToNext();
                }
                FollowBackList.View.Refresh();

                _usere.SaveChanges();

                HideBusy();
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->BlockRestoreSelected", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        #endregion

        #region OnAFBListLoaded

        private RelayCommand<object> _OnAFBListLoaded;
        /// <summary>
        /// Bound to the list's Loaded event; the command passes the routed event args on to
        /// AFBListLoaded.
        /// </summary>
        public RelayCommand<object> OnAFBListLoaded
        {
            get
            {
                _OnAFBListLoaded = new RelayCommand<object>(AFBListLoaded);

                return _OnAFBListLoaded;
            }
            set
            {
                _OnAFBListLoaded = value;
            }
        }

        private ScrollViewer AFBScrollViewer
        {
            get;
            set;
        }

        private ListBox AFBListBox;

        /// <summary>
        /// Keeps the ListBox from the event source, selects its first row and queues focus. It then
        /// finds the ScrollViewer inside the list and listens for scrolling. A list with less than
        /// 10 units of scrollable height asks for the next batch right away instead of waiting for
        /// a scroll. It throws when the list has no ScrollViewer.
        /// </summary>
        private void AFBListLoaded(object o)
        {
            try
            {
                RoutedEventArgs args = o as RoutedEventArgs;
                FrameworkElement element = (FrameworkElement)args.OriginalSource;
                AFBListBox = (ListBox)element;

                if (AFBListBox.Items.Count > 0)
                {
                    AFBListBox.SelectedIndex = 0;
                    this.Dispatcher.BeginInvoke(DispatcherPriority.SystemIdle, new deleSetFocus(SetSelectedItemFocus));
                }

                AFBScrollViewer = FindChildOfType<ScrollViewer>(element);

                if (AFBScrollViewer == null)
                {
                    throw new InvalidOperationException("ScrollViewer not found.");
                }

                AFBScrollViewer.ScrollChanged += new ScrollChangedEventHandler(AFBScrollViewer_ScrollChanged);

                if (AFBScrollViewer.ScrollableHeight < 10)
                {
                    DoLookup();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// One-shot debounce timer; it is non-null only while a scroll pause is pending.
        /// </summary>
        private System.Timers.Timer stmr;
        /// <summary>
        /// Starts a 1-second one-shot timer on the first scroll event and ignores later events
        /// while it runs. Example: events at 0, 300 and 900 ms lead to a single DoLookup check
        /// about 1000 ms after the first event.
        /// </summary>
        private void AFBScrollViewer_ScrollChanged(object sender, ScrollChangedEventArgs e)
        {
            if (stmr == null)
            {
                stmr = new System.Timers.Timer(1000);
                stmr.AutoReset = false;
                stmr.Elapsed += new System.Timers.ElapsedEventHandler(stmr_Elapsed);
                stmr.Start();
            }
        }

        private delegate void DelegateDoLookup();
        /// <summary>
        /// Runs on a thread-pool thread, since the timer has no synchronizing object, so DoLookup
        /// is sent to the UI dispatcher. Clearing the field lets the next scroll start a new timer.
        /// </summary>
        private void stmr_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
        {
            stmr.Elapsed -= stmr_Elapsed;
            stmr.Stop();
            stmr = null;
            this.Dispatcher.BeginInvoke(DispatcherPriority.SystemIdle, new DelegateDoLookup(DoLookup));
        }

        /// <summary>
        /// Breadth-first search below root, not including root itself. A shallower match is always
        /// returned before a deeper one. Siblings are checked from the last index down. Returns
        /// null when nothing matches.
        /// </summary>
        private static T FindChildOfType<T>(DependencyObject root) where T : class
        {
            var queue = new Queue<DependencyObject>();
            queue.Enqueue(root);

            while (queue.Count > 0)
            {
                DependencyObject current = queue.Dequeue();
                for (int i = VisualTreeHelper.GetChildrenCount(current) - 1; 0 <= i; i--)
                {
                    var child = VisualTreeHelper.GetChild(current, i);
                    var typedChild = child as T;
                    if (typedChild != null)
                    {
                        return typedChild;
                    }
                    queue.Enqueue(child);
                }
            }
            return null;
        }

        #endregion
        #region OnAFBSelectionChanged

        private RelayCommand _OnAFBSelectionChangedCommand;
        public RelayCommand OnAFBSelectionChanged
        {
            get
            {
                _OnAFBSelectionChangedCommand = new RelayCommand(
                    (param) => this.AFBSelectionChanged(param)
                );

                return _OnAFBSelectionChangedCommand;
            }
            set
            {
                _OnAFBSelectionChangedCommand = value;
            }
        }

        private void AFBSelectionChanged(object param)
        {
        }

        #endregion

        #endregion

        #region METHODS

        /// <summary>
        /// True from the start of a Lookup request until its completion handler runs; DoLookup
        /// returns at once while it is set.
        /// </summary>
        private bool lookup_in_progress = false;

        /// <summary>
        /// Fetches screen names for followers that lack one, in batches of at most 100 ids. It runs
        /// only in the All and Bots views, and only when lookup-all is on, the view is empty, or
        /// the list is scrolled to within 4 units of its bottom. Example: ScrollableHeight 500 with
        /// VerticalOffset 496 qualifies, 495 does not. Without a ScrollViewer, a non-empty view
        /// never qualifies. Errors are reported and not rethrown.
        /// </summary>
        private void DoLookup()
        {
            try
            {
                if (lookup_in_progress || !(LastDisplayType == ENUMFollowBackType.All || LastDisplayType == ENUMFollowBackType.Bots))
                {
                    HideBusy();
                    return;
                }

                byte max_ids_per_batch = 100;

                bool could_lookup = false;

                if (_lookupall == true)
                {
                    could_lookup = true;
                }
                else if (((ListCollectionView)FollowBackList.View).Count <= 0)
                {
                    could_lookup = true;
                }
                else
                {
                    if (AFBScrollViewer != null)
                        could_lookup = (AFBScrollViewer.VerticalOffset >= AFBScrollViewer.ScrollableHeight - 4);
                }

                if (could_lookup)
                {
                    // count in db , screen names null and user follow me
                    List<long> tids_to_lookup = _usere.master_users_ff.Include("master_twitters")
                                                .Where(u => u.master_users.tid_auth_user == _authTid
                                                                && u.is_user_following == true
                                                                && u.is_auth_user_following == false
                                                                && string.IsNullOrEmpty(u.master_twitters.screen_name.Trim()))
                                                                .Select(u => u.master_twitters.tid).Take(max_ids_per_batch)
                                                                .ToList();
                    // The flag and the handler are set before Lookup is called, so any DoLookup
                    // call in between returns at once.
                    if (tids_to_lookup.Count > 0)
                    {
                        lookup_in_progress = true;
                        _tModelContext.LookupCompleted += new RaltalioModel.LookupCompletedHandler(_tModelContext_LookupCompleted);
                        _tModelContext.Lookup(tids_to_lookup);
                    }
                    else
                    {
                        // "Lookup all" switches itself off once a query finds no more rows without
                        // a screen name. Until then, each refresh and each scroll pause fetches
                        // another batch. No lookup starts, so nothing else hides the overlay.
                        _lookupall = false;
                        HideBusy();
                    }
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->DoLookup", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
            }
        }


        /// <summary>
        /// Detaches itself, since DoLookup attaches a new handler for each request. With results,
        /// it writes them to master_twitters and rebuilds AFBListCol through LoadFF, so newly named
        /// rows pass the screen-name query. It then reattaches the source with the filter for
        /// LastDisplayType. The row that was current is reselected and focused if the new view
        /// contains it. Every path that does not throw hides the overlay, including a null result.
        /// </summary>
        private void _tModelContext_LookupCompleted(ReturnLookupUserId ids)
        {
            try
            {
                lookup_in_progress = false;
                ShowBusy(EnumNavigateLoading.General);
                _tModelContext.LookupCompleted -= _tModelContext_LookupCompleted;
                if (ids != null)
                {
                    LastSelectedItem = FollowBackList.View.CurrentItem;

                    if (FollowBackList.View != null)
                    {
                        // Detached during the rebuild so the profile panel does not follow the
                        // source swap.
                        FollowBackList.View.CurrentChanged -= new EventHandler(View_CurrentChanged);
                    }

                    //UPDATE MASTER_TWITTERS
                    DataAccessLayerRaw.UpdateMasterTwitters(_authTid, ids.Result);

                    LoadFF();

                    switch (LastDisplayType)
                    {
                        case ENUMFollowBackType.All:
                            FollowBackList.Source = AFBListCol;
                            FollowBackList.View.Filter += new Predicate<object>(FilterAll);
                            break;
                        case ENUMFollowBackType.Bots:
                            FollowBackList.Source = AFBListCol;
                            FollowBackList.View.Filter += new Predicate<object>(FilterBot);
                            break;
                        case ENUMFollowBackType.Excluded:
                            FollowBackList.Source = AFBListCol;
                            FollowBackList.View.Filter += new Predicate<object>(FilterExcluded);
                            break;
                        case ENUMFollowBackType.Blocked:
                            FollowBackList.Source = AFBListCol;
                            FollowBackList.View.Filter += new Predicate<object>(FilterBlocked);
                            break;
                    }

                    FollowBackList.View.CurrentChanged += new EventHandler(View_CurrentChanged);

                    FollowBackList.View.Refresh();

                    RefreshCounts();

                    if (LastSelectedItem != null && FollowBackList.View.Contains(LastSelectedItem))
                    {
                        FollowBackList.View.MoveCurrentTo(LastSelectedItem);
                        AFBListBox.Focus();

                        AFBListBox.ScrollIntoView(AFBListBox.SelectedItem);
                        // The index lookup returns null for a row with no generated container;
                        // focus then stays on the ListBox.
                        ListBoxItem LBSelectedItemContainer = (ListBoxItem)AFBListBox.ItemContainerGenerator.ContainerFromIndex(AFBListBox.SelectedIndex);

                        if (LBSelectedItemContainer != null)
                        {
                            LBSelectedItemContainer.BringIntoView();
                            LBSelectedItemContainer.Focus();
                        }
                    }
                }

                HideBusy();
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("DashboardAFBVM->_tModelContext_LookupCompleted", _tModelContext.OAuthCredentials.tUserId, _tModelContext.OAuthCredentials.tUserScreenName, ex);
                throw ex;
            }
        }

        /// <summary>
        /// TotalLoadedCount is the number of rows the current filter shows. The two database counts
        /// ignore screen names, so rows still waiting for a lookup are counted though not listed.
        /// TotalCount includes excluded and blocked rows and TotalFollowBackCount leaves them out;
        /// both leave out pending protected rows. Example: 120 candidates with 15 excluded and 5
        /// blocked give 120 and 100.
        /// </summary>
        private void RefreshCounts()
        {
            // Set Following Count Properties
            if (FollowBackList != null)
            {
                TotalLoadedCount = ((ListCollectionView)FollowBackList.View).Count;
                OnPropertyChanged("TotalLoadedCount");
            }

            TotalFollowBackCount = GetTotalFollowBackCountQuery().Count();
            OnPropertyChanged("TotalFollowBackCount");

            TotalCount = GetTotalCountQuery().Count();
            OnPropertyChanged("TotalCount");
        }

        // This query with screen name include for performance
        private IQueryable<Raltalio.DAL.master_users_ff> GetFollowBackAllQueryByScreenName()
        {
            // Followers not followed back and not pending, with a non-blank screen name. The
            // exclude and block flags are not tested, so excluded and blocked rows load too and
            // the view filters separate them.
            return _usere.master_users_ff.Include("master_twitters")
                                                .Where(u => u.master_users.tid_auth_user == _authTid
                                                && u.is_user_following == true
                                                && u.is_auth_user_following == false
                                                && u.is_protected_pending == false
                                                && u.master_twitters.screen_name.Trim() != "");
        }

        private IQueryable<Raltalio.DAL.master_users_ff> GetFollowBackAllQuery()
        {
            // The same account and follow conditions without the screen-name test, so rows
            // awaiting lookup are included; rows with tid 0 are left out. Used to queue follows
            // and to find the row a completed follow belongs to.
            return _usere.master_users_ff.Include("master_twitters")
                                                .Where(u => u.master_users.tid_auth_user == _authTid
                                                && u.is_user_following == true
                                                && u.is_auth_user_following == false
                                                && u.is_protected_pending == false
                                                && u.master_twitters.tid != 0);
        }

        private IQueryable<Raltalio.DAL.master_users_ff> GetFollowBackBotQuery()
        {
            // The database form of FilterBot's test, which also requires a non-blank screen name.
            return _usere.master_users_ff.Include("master_twitters")
                                                .Where(u => u.master_users.tid_auth_user == _authTid
                                                                && u.is_user_following == true
                                                                && u.is_auth_user_following == false
                                                                && u.is_exclude_follow == false
                                                                && u.is_block_follow == false
                                                                && (u.master_twitters.profile_image_url.Contains("/default_profile_")
                                                                        || u.master_twitters.status_count < 10)
                                                                && u.master_twitters.screen_name.Trim() != "");
        }

        private IQueryable<Raltalio.DAL.master_users_ff> GetFollowBackExcludedQuery()
        {
            // Database query for excluded, unblocked followers not followed back, with a non-blank
            // screen name.
            return _usere.master_users_ff.Include("master_twitters")
                                                .Where(u => u.master_users.tid_auth_user == _authTid
                                                && u.is_user_following == true
                                                && u.is_auth_user_following == false
                                                && u.is_exclude_follow == true
                                                && u.is_block_follow == false
                                                && u.master_twitters.screen_name.Trim() != "");
        }

        private IQueryable<Raltalio.DAL.master_users_ff> GetFollowBackBlockedQuery()
        {
            // Database query for blocked, unexcluded followers not followed back, with a non-blank
            // screen name.
            return _usere.master_users_ff.Include("master_twitters")
                                                .Where(u => u.master_users.tid_auth_user == _authTid
                                                && u.is_user_following == true
                                                && u.is_auth_user_following == false
                                                && u.is_exclude_follow == false
                                                && u.is_block_follow == true
                                                && u.master_twitters.screen_name.Trim() != "");
        }

        private IQueryable<Raltalio.DAL.master_users_ff> GetTotalFollowBackCountQuery()
        {
            return _usere.master_users_ff.Where(u => u.master_users.tid_auth_user == _authTid
                                                && u.is_user_following == true
                                                && u.is_auth_user_following == false
                                                && u.is_exclude_follow == false
                                                && u.is_block_follow == false
                                                && u.is_protected_pending == false);
        }

        private IQueryable<Raltalio.DAL.master_users_ff> GetTotalCountQuery()
        {
            return _usere.master_users_ff.Where(u => u.master_users.tid_auth_user == _authTid
                                                && u.is_user_following == true
                                                && u.is_auth_user_following == false
                                                && u.is_protected_pending == false);
        }

        private IEnumerable<Raltalio.DAL.master_users_ff> GetCheckedAllUsersQuery()
        {
            // Works on the loaded collection in memory, not the database, and is lazy: each
            // Count() or foreach walks AFBListCol again.
            return AFBListCol.Where(u => u.is_checked == true);
        }

        /// <summary>
        /// Unticks every checked row and refreshes the view; the overlay is shown only when there
        /// is something to untick.
        /// </summary>
        private void ResetCheckedUsers()
        {
            if (FollowBackList != null && FollowBackList.View != null)
            {
                var ckqry = GetCheckedAllUsersQuery();

                if (ckqry.Count() > 0)
                {
                    ShowBusy(EnumNavigateLoading.General);
                    foreach (var user in ckqry)
                    {
                        user.is_checked = false;
                    }

                    FollowBackList.View.Refresh();

                    HideBusy();
                }
                ckqry = null;
            }
        }

        private void CheckAllUsersInView()
        {
            // Enumerating the view yields only the rows that pass the current filter, so hidden
            // rows keep their state.
            if (FollowBackList != null && FollowBackList.View != null && ((ListCollectionView)FollowBackList.View).Count > 0)
            {
                ShowBusy(EnumNavigateLoading.General);
                foreach (Raltalio.DAL.master_users_ff user in FollowBackList.View)
                {
                    user.is_checked = true;
                }

                FollowBackList.View.Refresh();

                HideBusy();
            }
        }

        private void UncheckAllUsersInView()
        {
            ResetCheckedUsers();
        }

        // This query with screen name include for performance
        private IQueryable<Raltalio.DAL.master_users_ff> GetCheckedExcludedUsersQuery()
        {
            // Database query for checked, excluded rows with a screen name. Unlike
            // GetCheckedAllUsersQuery, its conditions are evaluated by the database, so ticks not
            // yet saved are not seen.
            return _usere.master_users_ff.Include("master_twitters")
                                                .Where(u => u.master_users.tid_auth_user == _authTid
                                                && u.is_user_following == true
                                                && u.is_auth_user_following == false
                                                && u.is_checked == true
                                                && u.is_exclude_follow == true
                                                && u.master_twitters.screen_name.Trim() != "");
        }

        private IQueryable<Raltalio.DAL.master_users_ff> GetCheckedBlockedUsersQuery()
        {
            // Same as the excluded variant, for checked rows with the block flag set.
            return _usere.master_users_ff.Include("master_twitters")
                                                .Where(u => u.master_users.tid_auth_user == _authTid
                                                && u.is_user_following == true
                                                && u.is_auth_user_following == false
                                                && u.is_checked == true
                                                && u.is_block_follow == true
                                                && u.master_twitters.screen_name.Trim() != "");
        }

        #endregion
    }
}
