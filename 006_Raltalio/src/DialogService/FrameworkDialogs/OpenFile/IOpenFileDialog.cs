namespace Raltalio.DialogService.FrameworkDialogs.OpenFile
{
    /// <summary>
    /// An open file dialog: the file dialog settings plus multiple selection.
    /// </summary>
    public interface IOpenFileDialog : IFileDialog
    {
        bool Multiselect { get; set; }
    }
}
