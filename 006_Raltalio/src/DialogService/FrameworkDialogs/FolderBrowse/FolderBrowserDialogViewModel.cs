using System.Windows;
using System.Windows.Forms;

namespace Raltalio.DialogService.FrameworkDialogs.FolderBrowse
{
  /// <summary>
  /// Represents a folder browser dialog box.
  /// </summary>
  public class FolderBrowserDialogViewModel : IFolderBrowserDialog
  {
    /// <summary>
    /// Gets or sets the descriptive text displayed above the tree view control in the dialog box.
    /// </summary>
    public string Description
    {
        get;
        set;
    }

    /// <summary>
    /// Gets or sets the selected path.
    /// </summary>
    public string SelectedPath
    {
        get;
        set;
    }

    /// <summary>
    /// Gets or sets a value indicating whether the New Folder button appears in the folder browser dialog box.
    /// </summary>
    public bool ShowNewFolderButton
    {
        get;
        set;
    }
  }
}
