/*
 * Code-behind for the main window that handles window dragging and the minimize, maximize, close
 * and minimize-to-tray buttons. Each button handler sets boolIsControlBox before changing
 * WindowState, and the StateChanged handler clears it. This marks which state changes came from
 * these buttons.
 */
using System.Windows;
using System.Windows.Input;

using Vue.Intrn;

namespace Raltalio.View
{
    /// <summary>
    /// Interaction logic for RaltalioMain.xaml
    /// </summary>
    public partial class RaltalioMain : Window
    {
        private bool boolIsDragged = false;
        private bool boolIsControlBox = false;

        public RaltalioMain()
        {
            InitializeComponent();
            this.StateChanged += new System.EventHandler(Raltalio_StateChanged);
        }
        private void StartWindowDragByTitle(object sender, MouseButtonEventArgs e)
        {
            // DragMove works only while the left mouse button is down, so presses of other buttons
            // are ignored.
            if (e.LeftButton == MouseButtonState.Pressed)
            {
                this.DragMove();
                this.boolIsDragged = true;
            }
        }
        private void ControlBox_Click(object sender, RoutedEventArgs e)
        {
            this.boolIsControlBox = true;

            if (sender == this.btnControlBox_Minimize)
            {
                //If the user selected the hide mimized button on the systemtray, hide the 
                //window entire
                if (App.notifyIconComponent.mnuHideMinimized.Checked)
                {
                    this.WindowState = WindowState.Minimized;
                    this.Hide();
                }
                else
                    this.WindowState = WindowState.Minimized;
            }
            else if (sender == this.btnControlBox_Maximize)
            {
                // Toggles between maximized and normal and shifts the button strip's margin: 15 on
                // the right in the normal state, 3 from the top when maximized.
                if (this.WindowState == WindowState.Maximized)
                {
                    this.WindowState = WindowState.Normal;
                    stkControlBox.Margin = new Thickness(0, 0, 15, 0);
                }
                else
                {
                    this.WindowState = WindowState.Maximized;
                    stkControlBox.Margin = new Thickness(0, 3, 0, 0);
                }
            }
            else if (sender == this.btnControlBox_Close)
            {
                this.Close();
            }
        }


        private void Raltalio_StateChanged(object sender, System.EventArgs e)
        {
            if (boolIsControlBox == false)
            {
                var windowState = this.WindowState;
            }
            // The flag is reset on every state change, so it covers only the one change that
            // followed a button click.
            boolIsControlBox = false;
        }

        private void btnControlBox_MinimizeToTray_Click(object sender, RoutedEventArgs e)
        {
            this.boolIsControlBox = true;
            // Unlike the minimize button, this hides the window whatever the tray menu's
            // hide-when-minimized setting is.
            this.WindowState = WindowState.Minimized;
            this.Hide();
        }
    } 
}
