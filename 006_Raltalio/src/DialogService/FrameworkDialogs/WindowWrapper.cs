/*
 * Exposes a WPF window's native handle through the Windows Forms IWin32Window interface, the type
 * Windows Forms APIs take as an owner window.
 */
namespace Raltalio.DialogService.FrameworkDialogs {
    using System;
    using System.Windows;
    using System.Windows.Forms;
    using System.Windows.Interop;

    internal class WindowWrapper : System.Windows.Forms.IWin32Window
    {
        public WindowWrapper(Window window)
        {
            // The handle is read once here, so a window with no native window yet gives zero and
            // is not refreshed later.
            this.Handle = new WindowInteropHelper(window).Handle;
        }

        public IntPtr Handle { get; private set; }
    }
}
