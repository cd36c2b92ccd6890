/*
 * Presents one stored profile and turns clicks in the profile view into browser launches.
 * Hyperlink clicks and the profile's own url go through a check that accepts only absolute http or
 * https addresses before Process.Start opens them. The open-in-browser command builds a page
 * address from the screen name.
 */
using System;
using System.Windows.Documents;
using System.Diagnostics;
using Raltalio.DAL;

namespace Raltalio.ViewModel
{
    public class ProfileViewModel:WorkspaceViewModel
    {
        #region constructor
        public ProfileViewModel(master_twitters profile)
        {
            this.Profile = profile;
        }
        #endregion

        #region onDispose
        /// <summary>
        /// Teardown runs the base disposal, releases each command and clears Profile, which raises
        /// a change notification. Any exception is caught and ignored.
        /// </summary>
        protected override void OnDispose()
        {
            try
            {

                base.OnDispose();

                //dereference comamnds
                this.HyperlinkClickCommand.Dispose();
                this.HyperlinkClickCommand = null;

                this.BrowseUrlCommand.Dispose();
                this.BrowseUrlCommand = null;

                this.OpenInBrowserCommand.Dispose();
                this.OpenInBrowserCommand = null;

                this.Profile = null;
            }
            catch (Exception)
            {
            }
        }
        #endregion

        #region variables
        private master_twitters _Profile;
        #endregion

        #region Profile
        public master_twitters Profile
        {
            get { return _Profile; }
            set
            {
                _Profile = value;
                OnPropertyChanged("Profile");
            }
        }
        #endregion

        #region HyperUrl Command
        private RelayCommand _HyperlinkClickCommand;
        public RelayCommand HyperlinkClickCommand
        {
            get
            {
                // Each read of the property builds a new command.
                _HyperlinkClickCommand = new RelayCommand(param => HyperlinkClick(param));
                return _HyperlinkClickCommand;
            }
            set { _HyperlinkClickCommand = value; }
        }

        private void HyperlinkClick(object param)
        {
            // The parameter is expected to be the routed event args of the click, and only clicks
            // whose original source is a Hyperlink are handled.
            if ((param as System.Windows.RoutedEventArgs).OriginalSource is Hyperlink)
            {
                Hyperlink hlink = (param as System.Windows.RoutedEventArgs).OriginalSource as Hyperlink;
                Uri uri;
                // The original URI text is trimmed and parsed again, so a link with no target, or
                // with an address that is relative or not http or https, does nothing.
                if (hlink.NavigateUri != null && TryGetWebUri(hlink.NavigateUri.OriginalString.Trim(), out uri))
                    Process.Start(uri.AbsoluteUri);
            }
        }
        #endregion

        #region BrowseUrl
        private RelayCommand _BrowseUrlCommand;
        public RelayCommand BrowseUrlCommand
        {
            get
            {
                _BrowseUrlCommand = new RelayCommand(param => BrowseUrl());
                return _BrowseUrlCommand;
            }
            set { _BrowseUrlCommand = value; }
        }

        private void BrowseUrl()
        {
            // A profile with no url does nothing.
            if (this.Profile != null && !String.IsNullOrWhiteSpace(this.Profile.url))
            {
                Uri uri;
                if (TryGetWebUri(this.Profile.url.Trim(), out uri))
                    Process.Start(uri.AbsoluteUri);
            }
        }

        /// <summary>
        /// Succeeds only for absolute URIs with an http or https scheme. A bare host name with no
        /// scheme does not parse as absolute, and an ftp address parses but fails the scheme check.
        /// </summary>
        private static bool TryGetWebUri(string value, out Uri uri)
        {
            return Uri.TryCreate(value, UriKind.Absolute, out uri)
                && (uri.Scheme == Uri.UriSchemeHttp || uri.Scheme == Uri.UriSchemeHttps);
        }
        #endregion

        #region OpenInBrowser
        private RelayCommand _OpenInBrowserCommand;
        public RelayCommand OpenInBrowserCommand
        {
            get
            {
                _OpenInBrowserCommand = new RelayCommand(param => OpenInBrowser(param));
                return _OpenInBrowserCommand;
            }
            set { _OpenInBrowserCommand = value; }
        }

        private void OpenInBrowser(object param)
        {
            if (this.Profile != null)
            {
                // The screen name is appended directly to a fixed address. When no profile is set,
                // nothing opens.
                Process.Start("http://twitter.com/" + this.Profile.screen_name);
            }
        }
        #endregion
    }
}
