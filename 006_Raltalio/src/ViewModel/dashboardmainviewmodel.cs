/*
 * Dashboard view model for one authenticated user. The constructor runs Refresh, which counts rows
 * in master_users_ff belonging to that user in three ways, and loads a change log into a
 * CollectionViewSource for binding. Three commands do no work themselves. Each raises OnViewChange
 * with an EnumNavigate value, and whoever listens switches the view. OnDispose clears the counts,
 * commands, user and change log, detaches listeners and then calls Memory.FlushMemory.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Data;
using Raltalio.Common.Vars;
using Raltalio.Model;
using Raltalio.ViewModel;
using Raltalio.DAL;
using System.Windows.Controls;

namespace Raltalio.ViewModel
{
    public class DashboardMainViewModel : WorkspaceViewModel
    {
        /// <summary>
        /// The handler receives the screen to navigate to.
        /// </summary>
        public delegate void ViewChangeHandler(EnumNavigate nav);
        public event ViewChangeHandler OnViewChange;
        /// <summary>
        /// Entity context supplied by the caller; Refresh queries it and this class never disposes
        /// it.
        /// </summary>
        private Raltalio.DAL.UserEntities _users;

        /// <summary>
        /// AuthUser must be assigned before Refresh, because Refresh filters by
        /// _auth_user.tid_auth_user. A query failure is reported and rethrown, so the constructor
        /// fails.
        /// </summary>
        public DashboardMainViewModel(ChangeLog log, master_users auth_user, Raltalio.DAL.UserEntities usere)
        {
            this._users = usere;

            this.AuthUser = auth_user;

            this.Refresh();

            this.LoadChangelogList(log);
        }

        /// <summary>
        /// Any exception during teardown is caught and ignored, so the rest of the cleanup after
        /// the failing step is skipped.
        /// </summary>
        protected override void OnDispose()
        {
            try
            {
                base.OnDispose();

                this.OnViewChange = null;
                this.NewFollowersCount = 0;
                this.UnFollowersCount = 0;
                this.WUMCount = 0;
                this.AuthUser = null;
                this.FollowBackCommand.Dispose();
                this.FollowBackCommand = null;
                this.UnFollowBackCommand.Dispose();
                this.UnFollowBackCommand = null;
                this.UnfollowWUMCommand.Dispose();
                this.UnfollowWUMCommand = null;
                this.ChangelogList = null;

                Raltalio.Model.Memory.FlushMemory();
            }
            catch (Exception ex)
            {
            }
        }

        private master_users _auth_user;
        public master_users AuthUser
        {
            get
            {
                return _auth_user;
            }

            set
            {
                _auth_user = value;
                OnPropertyChanged("AuthUser");
            }
        }

        /// <summary>
        /// The three counts are computed only in the constructor and are reset to zero by
        /// OnDispose.
        /// </summary>
        private int _NewFollowersCount;
        public int NewFollowersCount
        {
            get
            {
                return _NewFollowersCount;
            }
            set
            {
                _NewFollowersCount = value;
                OnPropertyChanged("NewFollowersCount");
            }
        }

        private int _UnFollowersCount;
        public int UnFollowersCount
        {
            get
            {
                return _UnFollowersCount;
            }
            set
            {
                _UnFollowersCount = value;
                OnPropertyChanged("UnFollowersCount");
            }
        }

        private int _WUMCount;
        public int WUMCount
        {
            get
            {
                return _WUMCount;
            }
            set
            {
                _WUMCount = value;
                OnPropertyChanged("WUMCount");
            }
        }

        private RelayCommand _FollowBackCommand;
        public RelayCommand FollowBackCommand
        {
            get
            {
                _FollowBackCommand = new RelayCommand(param => this.LoadFollowBackView(param));
                return _FollowBackCommand;
            }
            set
            {
                _FollowBackCommand = value;
            }
        }
        private void LoadFollowBackView(object param)
        {
            // Without a listener, the command does nothing.
            if (OnViewChange != null)
                OnViewChange(EnumNavigate.DashboardAutoFollowBack);
        }

        private RelayCommand _UnFollowBackCommand;
        public RelayCommand UnFollowBackCommand
        {
            get
            {
                _UnFollowBackCommand = new RelayCommand(param => this.LoadUnFollowBackView(param));
                return _UnFollowBackCommand;
            }
            set
            {
                _UnFollowBackCommand = value;
            }
        }
        private void LoadUnFollowBackView(object param)
        {
            if (OnViewChange != null)
                OnViewChange(EnumNavigate.DashboardUnFollowers);
        }

        private RelayCommand _UnfollowWUMCommand;
        public RelayCommand UnfollowWUMCommand
        {
            get
            {
                _UnfollowWUMCommand = new RelayCommand(param => this.LoadWUMView(param));
                return _UnfollowWUMCommand;
            }
            set
            {
                _UnfollowWUMCommand = value;
            }
        }
        private void LoadWUMView(object param)
        {
            if (OnViewChange != null)
                OnViewChange(EnumNavigate.DashboardWUM);
        }

        private CollectionViewSource _ChangelogList;
        public CollectionViewSource ChangelogList {
            get {
                return _ChangelogList;
            }

            set
            {
                _ChangelogList = value;
                OnPropertyChanged("ChangelogList");
            }
        }

        /// <summary>
        /// Creates the CollectionViewSource on first use and reuses it afterwards. Setting Source
        /// swaps in the given log, and the View refresh re-applies any sorting or filtering set on
        /// it.
        /// </summary>
        private void LoadChangelogList(ChangeLog log) {
            if (this.ChangelogList == null)
            {
                this.ChangelogList = new CollectionViewSource();
            }

            this.ChangelogList.Source = log;
            this.ChangelogList.View.Refresh();
            OnPropertyChanged("ChangelogList");
        }

        /// <summary>
        /// Writes backing fields directly, so no change notification fires; this works only because
        /// it runs inside the constructor. Example: rows for the user with (user follows, auth user
        /// follows, wum) of (T,F,F), (F,T,T), (F,T,F) and (T,T,F) give 1 new follower, 2
        /// unfollowers and 1 WUM. WUMCount never exceeds UnFollowersCount, since its filter is the
        /// unfollower filter plus is_wum.
        /// </summary>
        private void Refresh()
        {
            try
            {
                // new followers
                this._NewFollowersCount = this._users.master_users_ff.Where(u => u.master_users.tid_auth_user == this._auth_user.tid_auth_user
                                                                                 && u.is_user_following == true
                                                                                 && u.is_auth_user_following == false
                                                                            ).Count();

                // unfollowers
                this._UnFollowersCount = this._users.master_users_ff.Where(u => u.master_users.tid_auth_user == this._auth_user.tid_auth_user
                                                                                && u.is_user_following == false
                                                                                && u.is_auth_user_following == true
                                                                          ).Count();

                // wum
                this._WUMCount = this._users.master_users_ff.Where(u => u.master_users.tid_auth_user == this._auth_user.tid_auth_user
                                                                        && u.is_user_following == false
                                                                        && u.is_auth_user_following == true
                                                                        && u.is_wum == true
                                                                   ).Count();
            }
            catch(Exception ex){
                // The failure is reported under the "DashboardMainVM->Refresh" tag before being
                // rethrown.
                Raltalio.ErrorReporter.ErrorReporting.Report("DashboardMainVM->Refresh", 0, "", ex);
                throw ex;
            }
        }

    }
}
