/*
 * Declares how view models show windows, message boxes and open-file or folder-browser dialogs.
 * Calls name a view model, and optionally the owner's view model, rather than a window. Results
 * come back as WPF's bool? and MessageBoxResult, or as Windows Forms' DialogResult. Register,
 * Unregister and RegisterViewModelType are the members that take views or types.
 */
using System;
using System.Windows;
using System.Windows.Forms;
using Raltalio.DialogService.FrameworkDialogs.FolderBrowse;
using Raltalio.DialogService.FrameworkDialogs.OpenFile;

namespace Raltalio.DialogService
{
    /// <summary>
    /// Shows windows, message boxes and file dialogs for view models; DialogService implements it.
    /// </summary>
    public interface IDialogService
    {
        void Register(FrameworkElement view);

        void Unregister(FrameworkElement view);

        void RegisterViewModelType(Type viewType, Type viewModelType);

        bool? ShowDialog(object ownerViewModel, object viewModel);

        bool? ShowDialog(object viewModel);

        bool? ShowDialog<T>(object viewModel) where T : Window;

        void CloseDialog();

        MessageBoxResult ShowMessageBox(object ownerViewModel, string messageBoxText, string caption, MessageBoxButton button, MessageBoxImage icon);

        DialogResult ShowOpenFileDialog(object ownerViewModel, IOpenFileDialog openFileDialog);

        DialogResult ShowFolderBrowserDialog(object ownerViewModel, IFolderBrowserDialog folderBrowserDialog);
    }
}
