/*
 * Puts an icon in the system tray with a menu that brings the application's main WPF window back
 * or shuts the application down. InitializeComponent builds the icon and menu under a shared
 * container, and each constructor then wires the Show and Exit items and the icon's mouse handler.
 * Disposing the component disposes that container along with the icon and menu.
 */
namespace Raltalio.View.SystemTray {
    using System;
    using System.ComponentModel;
    using System.Windows;
    using System.Windows.Forms;

    public class NotifyIconWrapper : Component {

        /// <summary>
        /// Holds the main window fetched by the Show handler, which fetches it again on every
        /// click.
        /// </summary>
        Window win;

        public NotifyIconWrapper() {
            this.InitializeComponent();

            this.mnuOpen.Click += this.mnuOpen_Click;
            this.mnuExit.Click += this.mnuExit_Click;
            this.myNotifyIcon.MouseDown += this.myNotifyIcon_MouseDown;
        }

        public NotifyIconWrapper(IContainer container) {
            // Registering with the container lets its owner dispose this component along with it.
            container.Add(this);
            this.InitializeComponent();

            this.mnuOpen.Click += this.mnuOpen_Click;
            this.mnuExit.Click += this.mnuExit_Click;
            this.myNotifyIcon.MouseDown += this.myNotifyIcon_MouseDown;
        }

        void mnuOpen_Click(object sender, EventArgs e) {
            this.win = System.Windows.Application.Current.MainWindow;
            this.win.ShowInTaskbar = true;

            // A visible but minimized window is only restored, while a hidden one is shown first
            // and then restored if it was hidden while minimized.
            if(this.win.IsVisible && (this.win.WindowState == WindowState.Minimized)) {
                this.win.WindowState = WindowState.Normal;
            }
            else if(!this.win.IsVisible) {
                this.win.Show();
                if(this.win.WindowState == WindowState.Minimized) {
                    this.win.WindowState = WindowState.Normal;
                }
            }
            // Activate runs in every case, so an already normal window is also brought to the
            // front.
            this.win.Activate();
        }

        void mnuExit_Click(object sender, EventArgs e) {
            System.Windows.Application.Current.Shutdown();
        }

        void myNotifyIcon_MouseDown(object sender, MouseEventArgs e) {
            // Only the left button opens the window, and right clicks are left to the attached
            // context menu.
            if(e.Button == MouseButtons.Left) {
                this.mnuOpen_Click(sender, e);
            }
        }

        protected override void Dispose(bool disposing) {
            // The icon and menu are owned by components, so this disposes them too.
            if(disposing && (this.components != null)) {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates the icon and its menu with the container as owner, and holds the menu's layout
        /// until all its items are set.
        /// </summary>
        private void InitializeComponent() {
            this.components = new Container();
            global::System.ComponentModel.ComponentResourceManager resources =
            new global::System.ComponentModel.ComponentResourceManager(typeof(NotifyIconWrapper));
            this.myNotifyIcon = new global::System.Windows.Forms.NotifyIcon(this.components);
            this.ctxMenuNotifyIcon = new global::System.Windows.Forms.ContextMenuStrip(this.components);
            this.mnuOpen = new global::System.Windows.Forms.ToolStripMenuItem();
            this.mnuHideMinimized = new global::System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripSeparator1 = new global::System.Windows.Forms.ToolStripSeparator();
            this.mnuExit = new global::System.Windows.Forms.ToolStripMenuItem();
            this.ctxMenuNotifyIcon.SuspendLayout();
            // 
            // myNotifyIcon
            // 
            this.myNotifyIcon.ContextMenuStrip = this.ctxMenuNotifyIcon;
            this.myNotifyIcon.Icon = ((global::System.Drawing.Icon)(resources.GetObject("myNotifyIcon.Icon")));
            this.myNotifyIcon.Text = "Raltalio";
            this.myNotifyIcon.Visible = true;
            // 
            // ctxMenuNotifyIcon
            // 
            this.ctxMenuNotifyIcon.Items.AddRange(new global::System.Windows.Forms.ToolStripItem[] {
            this.mnuOpen,
            this.mnuHideMinimized,
            this.ToolStripSeparator1,
            this.mnuExit});
            this.ctxMenuNotifyIcon.Name = "ctxMenuNotifyIcon";
            this.ctxMenuNotifyIcon.Size = new global::System.Drawing.Size(191, 76);
            // 
            // mnuOpen
            // 
            this.mnuOpen.Name = "mnuOpen";
            this.mnuOpen.Size = new global::System.Drawing.Size(190, 22);
            this.mnuOpen.Text = "Show";
            // 
            // mnuHideMinimized
            // 
            this.mnuHideMinimized.CheckOnClick = true;
            this.mnuHideMinimized.Name = "mnuHideMinimized";
            this.mnuHideMinimized.Size = new global::System.Drawing.Size(190, 22);
            this.mnuHideMinimized.Text = "Hide when Minimized";
            this.mnuHideMinimized.Visible = false;
            // 
            // ToolStripSeparator1
            // 
            this.ToolStripSeparator1.Name = "ToolStripSeparator1";
            this.ToolStripSeparator1.Size = new global::System.Drawing.Size(187, 6);
            // 
            // mnuExit
            // 
            this.mnuExit.Name = "mnuExit";
            this.mnuExit.Size = new global::System.Drawing.Size(190, 22);
            this.mnuExit.Text = "E&xit";
            this.ctxMenuNotifyIcon.ResumeLayout(false);
        }

        internal NotifyIcon myNotifyIcon;
        internal ContextMenuStrip ctxMenuNotifyIcon;
        internal ToolStripMenuItem mnuOpen;
        internal ToolStripMenuItem mnuHideMinimized;
        internal ToolStripSeparator ToolStripSeparator1;
        internal ToolStripMenuItem mnuExit;
        private IContainer components;

    } //class
} //namespace
