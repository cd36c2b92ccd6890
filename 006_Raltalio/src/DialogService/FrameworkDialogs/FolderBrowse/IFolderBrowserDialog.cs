namespace Raltalio.DialogService.FrameworkDialogs.FolderBrowse
{
    /// <summary>
    /// The settings a folder browser dialog is opened with, and the folder chosen in it.
    /// </summary>
    public interface IFolderBrowserDialog
    {
        string Description { get; set; }

        string SelectedPath { get; set; }

        bool ShowNewFolderButton { get; set; }
    }
}
