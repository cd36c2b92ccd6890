/*
 * Adds a Multiselect flag, false by default, to the shared file dialog settings.
 */
namespace Raltalio.DialogService.FrameworkDialogs.OpenFile
{
	public class OpenFileDialogViewModel : FileDialogViewModel, IOpenFileDialog, IFileDialog
	{
		public bool Multiselect
		{
			get;
			set;
		}
	}
}
