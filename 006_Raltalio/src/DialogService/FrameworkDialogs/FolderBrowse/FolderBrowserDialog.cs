/*
 * Connects an IFolderBrowserDialog settings object to the Windows Forms folder picker. The
 * constructor copies the description, starting path and new-folder option into a concrete dialog.
 * ShowDialog shows that dialog modally and writes the chosen path back to the same settings
 * object. Dispose releases the concrete dialog. The settings are read only once, so later edits to
 * the settings object do not reach the dialog.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Raltalio.DialogService.FrameworkDialogs.FolderBrowse
{
    public class FolderBrowserDialog : IDisposable
    {
        private readonly IFolderBrowserDialog folderBrowserDialog;
        private System.Windows.Forms.FolderBrowserDialog concreteFolderBrowserDialog;

        public FolderBrowserDialog(IFolderBrowserDialog folderBrowserDialog)
        {
            if (folderBrowserDialog == null)
            {
                throw new ArgumentNullException("folderBrowserDialog");
            }

            this.folderBrowserDialog = folderBrowserDialog;

            this.concreteFolderBrowserDialog = new System.Windows.Forms.FolderBrowserDialog
            {
                Description = folderBrowserDialog.Description,
                SelectedPath = folderBrowserDialog.SelectedPath,
                ShowNewFolderButton = folderBrowserDialog.ShowNewFolderButton,
            };
        }

        public DialogResult ShowDialog(IWin32Window owner)
        {
            if (owner == null)
            {
                throw new ArgumentNullException("owner");
            }

            DialogResult result = this.concreteFolderBrowserDialog.ShowDialog(owner);

            // The path is copied back for every result, not only OK, so callers should check the
            // returned DialogResult before using the path.
            this.folderBrowserDialog.SelectedPath = this.concreteFolderBrowserDialog.SelectedPath;

            return result;
        }

        #region Dispose pattern
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        ~FolderBrowserDialog()
        {
            this.Dispose(false);
        }

        protected virtual void Dispose(bool disposing)
        {
            // Only the explicit Dispose path touches the managed dialog, because the finalizer
            // passes false. Nulling the field makes a second Dispose call do nothing.
            if (disposing && this.concreteFolderBrowserDialog != null)
            {
                this.concreteFolderBrowserDialog.Dispose();
                this.concreteFolderBrowserDialog = null;
            }
        }
        #endregion
    }
}
