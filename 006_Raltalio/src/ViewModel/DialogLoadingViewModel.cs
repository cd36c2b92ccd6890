/*
 * Holds the single text shown by a loading dialog. It defaults to "Loading..." or takes custom
 * text, and raises change notification whenever the text is set so the bound view updates.
 */
using System.Windows;

using Raltalio;
using Raltalio.Common;
using Raltalio.DAL;

namespace Raltalio.ViewModel
{
    public class DialogLoadingViewModel : WorkspaceViewModel
    {
        public delegate void StringEventHandler(string str);

        #region // Constructor
        public DialogLoadingViewModel()
        {
            this.LoadingText = "Loading...";
        }

        public DialogLoadingViewModel(string loading_text)
        {
            this.LoadingText = loading_text;
        }
        #endregion // Constructor
        #region OnDispose
        protected override void OnDispose()
        {
            base.OnDispose();
            // Clearing goes through the setter, so a PropertyChanged notification for LoadingText
            // is still raised after base disposal has run.
            LoadingText = null;
        }
        #endregion // OnDispose
        #region LoadingText
        /// <summary>
        /// Returns the LoadingText of the selected Button.  
        /// </summary>
        public string LoadingText
        {
            get { return _LoadingText; }
            set
            {
                _LoadingText = value;
                base.OnPropertyChanged("LoadingText");
            }
        }
        private string _LoadingText;
        #endregion // LoadingText
    }
}
