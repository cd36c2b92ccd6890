/*
 * Backs a login screen that lists stored user credentials from an entity query and lets the view
 * start a login, a sign-in or a reload. The query is wrapped in a CollectionViewSource whose
 * current item is the selected account. Login and sign-in only raise events and leave the real
 * work to subscribers. Refresh rebuilds the view source from the same stored query.
 */
using System;
using System.Linq;
using Raltalio.Model;
using System.Windows.Data;
using System.Data.Objects;
using Raltalio.DAL;

namespace Raltalio.ViewModel
{
    class LoginViewModel : WorkspaceViewModel
    {
        #region event handlers
        public delegate void LoginBeginHandler(user_credentials auth_user);
        public event LoginBeginHandler OnLoginBegin;
        public event EventHandler OnSignInBegin;
        #endregion

        #region constructors
        public LoginViewModel(ObjectQuery<user_credentials> user_credentials)
        {
            this._user_credentials = user_credentials;
            LoadAuthUsers();
        }
        #endregion

        #region dispose
        protected override void OnDispose()
        {

            try
            {
                // Teardown runs the base disposal first, then releases the view source and each
                // command. Any exception along the way is caught and ignored.
                base.OnDispose();

                //dereferece other objects
                this.AuthUsers = null;

                //dereference commands
                this.LoginCommand.Dispose();
                this.LoginCommand = null;

                this.OnLoginSelectionChanged.Dispose();
                this.OnLoginSelectionChanged = null;

                this.SignInCommand.Dispose();
                this.SignInCommand = null;

                this.RefreshCommand.Dispose();
                this.RefreshCommand = null;

                Memory.FlushMemory();

            }
            catch (Exception)
            {
            }
        }
        #endregion

        #region AuthUsers
        private CollectionViewSource _authUsers;
        public CollectionViewSource AuthUsers
        {
            get { return _authUsers; }
            set
            {
                _authUsers = value;
                OnPropertyChanged("AuthUsers");
            }
        }
        #endregion

        #region _user_credentials
        private ObjectQuery<user_credentials> _user_credentials;

        /// <summary>
        /// load user credentials collection in ObjectQuery
        /// to more than one user credentials
        /// </summary>
        private void LoadAuthUsers()
        {
            // Assigning a new source raises change notification for AuthUsers, so bindings pick up
            // the new view after a refresh.
            this.AuthUsers = new CollectionViewSource();
            this.AuthUsers.Source = this._user_credentials;

            // Count() runs the query. When there is at least one row, the first account becomes
            // current. With no rows the current item stays null, and a login then passes null.
            if (_user_credentials.Count() > 0)
                this.AuthUsers.View.MoveCurrentToFirst();
        }
        #endregion

        #region LoginCommand

        private RelayCommand _loginCommand;

        public RelayCommand LoginCommand
        {
            get
            {
                // Each read of the property builds a new command that calls Login.
                _loginCommand = new RelayCommand(param => Login(param));
                return _loginCommand;
            }
            set { _loginCommand = value; }
        }

        private void Login(object param)
        {
            // The current item is cast with as, so an empty selection, or an item of another type,
            // reaches subscribers as null.
            if (OnLoginBegin != null)
                OnLoginBegin(this.AuthUsers.View.CurrentItem as user_credentials);
        }
        #endregion

        #region OnLoginSection
        private RelayCommand<object> _OnLoginSelectionChanged;
        public RelayCommand<object> OnLoginSelectionChanged
        {
            get
            {
                _OnLoginSelectionChanged = new RelayCommand<object>(LoginSelectionChanged);
                return _OnLoginSelectionChanged;
            }
            set { _OnLoginSelectionChanged = value; }
        }

        private void LoginSelectionChanged(object o)
        {
        }
        #endregion

        #region SignInCommand
        private RelayCommand _signinCommand;


        public RelayCommand SignInCommand
        {
            get
            {
                _signinCommand = new RelayCommand(param => SignIn(param));
                return _signinCommand;
            }
            set { _signinCommand = value; }
        }

        private void SignIn(object param)
        {
            // Subscribers get only the sender, with empty EventArgs.
            if (OnSignInBegin != null)
                OnSignInBegin(this, new EventArgs());
        }
        #endregion

        #region Refresh Command
        private RelayCommand _refreshCommand;
        public RelayCommand RefreshCommand
        {
            get
            {
                _refreshCommand = new RelayCommand(param => Refresh(param));
                return _refreshCommand;
            }
            set { _refreshCommand = value; }
        }

        private void Refresh(object param)
        {
            // Wraps the stored query again, so the list is read anew and the selection returns to
            // the first row.
            LoadAuthUsers();
        }
        #endregion
    }
}
