/*
 * Mirrors an IOpenFileDialog settings object onto a Windows Forms open-file dialog. The
 * constructor copies the extension, existence-check, default-extension, file-name, filter,
 * initial-directory, multiselect and title settings once. ShowDialog then shows the concrete
 * dialog modally for a required owner and writes both the single and the multiple selection back
 * into the settings object. Dispose frees the concrete dialog.
 */
using System;
using System.Windows.Forms;

namespace Raltalio.DialogService.FrameworkDialogs.OpenFile
{
    /// <summary>
    /// Wraps the Windows Forms open file dialog and copies the selection back.
    /// </summary>
    public class OpenFileDialog : IDisposable
    {
        private readonly IOpenFileDialog openFileDialog;
        private System.Windows.Forms.OpenFileDialog concreteOpenFileDialog;

        public OpenFileDialog(IOpenFileDialog openFileDialog)
        {
            if (openFileDialog == null)
            {
                throw new ArgumentNullException("openFileDialog");
            }

            this.openFileDialog = openFileDialog;

            this.concreteOpenFileDialog = new System.Windows.Forms.OpenFileDialog
            {
                AddExtension = openFileDialog.AddExtension,
                CheckFileExists = openFileDialog.CheckFileExists,
                CheckPathExists = openFileDialog.CheckPathExists,
                DefaultExt = openFileDialog.DefaultExt,
                FileName = openFileDialog.FileName,
                Filter = openFileDialog.Filter,
                InitialDirectory = openFileDialog.InitialDirectory,
                Multiselect = openFileDialog.Multiselect,
                Title = openFileDialog.Title
            };
        }

        public DialogResult ShowDialog(IWin32Window owner)
        {
            if (owner == null)
            {
                throw new ArgumentNullException("owner");
            }

            DialogResult result = this.concreteOpenFileDialog.ShowDialog(owner);

            // Both properties are copied after every result, including Cancel. FileName holds the
            // first selection and FileNames the whole list when Multiselect is set.
            this.openFileDialog.FileName = this.concreteOpenFileDialog.FileName;
            this.openFileDialog.FileNames = this.concreteOpenFileDialog.FileNames;

            return result;
        }

        #region Dispose pattern
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        ~OpenFileDialog()
        {
            this.Dispose(false);
        }

        /// <summary>
        /// A finalizer call passes false and leaves the managed dialog alone. The null check and
        /// the reset to null make repeated Dispose calls do nothing.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing && this.concreteOpenFileDialog != null)
            {
                this.concreteOpenFileDialog.Dispose();
                this.concreteOpenFileDialog = null;
            }
        }
        #endregion
    }
}
