using System;
using System.Windows.Input;

namespace Raltalio.ViewModel {
	/// <summary>
	/// This ViewModel exist between the Model and the View
	/// </summary>
	public class WorkspaceViewModel : ViewModelBase {
		#region Fields
		RelayCommand _closeCommand;
		#endregion // Fields

		#region Constructor

		protected WorkspaceViewModel() { }
		#endregion // Constructor

		#region CloseCommand

		/// <summary>
		/// Returns the command that, when invoked, attempts
		/// to remove this workspace from the user interface.
		/// </summary>
		public ICommand CloseCommand
		{
			get
			{
				if (_closeCommand == null)
				{
					// Created lazily on first read and reused afterwards; it raises Closing
					// through a command so the view needs no code.
					_closeCommand = new RelayCommand(param => this.OnRequestClose());
				}
				return _closeCommand;
			}
		}
		#endregion // CloseCommand


		#region RequestClose [event]

		/// <summary>
		/// Raised when this workspace should be removed from the UI.
		/// </summary>
		public event EventHandler Closing;

        /// <summary>
        /// Only raises Closing. Subscribers such as App do the actual disposal and window close.
        /// </summary>
        private void OnRequestClose()
        {
            EventHandler handler = this.Closing;
            if (handler != null)
            {
                handler(this, EventArgs.Empty);
            }
        }
        #endregion // RequestClose [event]
    }
}
