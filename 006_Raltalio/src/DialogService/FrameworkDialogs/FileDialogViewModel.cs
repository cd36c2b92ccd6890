/*
 * Holds the settings a file dialog is shown with and the file names it returns, as plain
 * auto-properties that derived dialog view models inherit. Nothing here opens a dialog.
 */
namespace Raltalio.DialogService.FrameworkDialogs
{
	public abstract class FileDialogViewModel : IFileDialog
	{
		public FileDialogViewModel()
		{
			this.AddExtension = true;
			this.CheckFileExists = true;
			this.CheckPathExists = true;
			this.DefaultExt = string.Empty;
			this.FileName = string.Empty;
			// FileNames starts as a one-element array holding an empty string, not as an empty
			// array, so reading FileNames[0] before any selection gives an empty string.
			this.FileNames = new string[] { string.Empty };
			this.Filter = string.Empty;
			this.InitialDirectory = string.Empty;
			this.Title = string.Empty;
		}

		public bool AddExtension
		{
			get;
			set;
		}

		public bool CheckFileExists
		{
			get;
			set;
		}

		public bool CheckPathExists
		{
			get;
			set;
		}

		public string DefaultExt
		{
			get;
			set;
		}

		public string FileName
		{
			get;
			set;
		}

		public string[] FileNames
		{
			get;
			set;
		}

		public string Filter
		{
			get;
			set;
		}

		public string InitialDirectory
		{
			get;
			set;
		}

		public string Title
		{
			get;
			set;
		}
	}
}
