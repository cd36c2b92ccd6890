/*
 * View model for an about screen: one command opens the configured application link, and another
 * raises OnBack so a listener can navigate away.
 */
using System;
using System.Windows;
using Raltalio.Common.Vars;
using Raltalio.ViewModel;
using System.Windows.Controls;

namespace Raltalio.ViewModel
{
    public class AboutViewModel : WorkspaceViewModel
    {
        public event EventHandler OnBack;

        public AboutViewModel()
        {
            // The link comes from ApplicationLevel.app_url when the view model is built; setting
            // AboutLink later changes what the command opens.
            this.AboutLink = ApplicationLevel.app_url;
        }

        public string AboutLink { get; set; }

        private RelayCommand _AboutLinkCommand;
        public RelayCommand AboutLinkCommand
        {
            get
            {
                _AboutLinkCommand = new RelayCommand(param => this.ExecAboutLink());
                return _AboutLinkCommand;
            }
            set
            {
                _AboutLinkCommand = value;
            }
        }
        private void ExecAboutLink()
        {
            // Process.Start with a URL string hands it to the shell, which opens the associated
            // program.
            System.Diagnostics.Process.Start(this.AboutLink);
        }

        private RelayCommand _BackCommand;
        public RelayCommand BackCommand
        {
            get
            {
                _BackCommand = new RelayCommand(param => this.Back(param));
                return _BackCommand;
            }
            set
            {
                _BackCommand = value;
            }
        }
        private void Back(object param){
            // With no subscriber, Back does nothing.
            if (OnBack != null)
                OnBack(this, EventArgs.Empty);
        }

    }
}
