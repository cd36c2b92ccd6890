/*
 * Starts the WPF application. Main runs on an STA thread and creates the App, InitializeComponent
 * sets the startup window and loads the markup once, and Run starts the message loop.
 */
namespace Raltalio.Update
{
    /// <summary>
    /// App
    /// </summary>
    public class App : System.Windows.Application
    {
        /// <summary>
        /// _contentLoaded
        /// </summary>
        private bool _contentLoaded;

        /// <summary>
        /// Initialize component
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode()]
        public void InitializeComponent()
        {
            if (_contentLoaded)
            {
                return;
            }
            _contentLoaded = true;
            this.StartupUri = new System.Uri("RaltalioUpdateMain.xaml", System.UriKind.Relative);
            System.Uri resourceLocater = new System.Uri("/RaltalioUpdater;component/app.xaml", System.UriKind.Relative);
            System.Windows.Application.LoadComponent(this, resourceLocater);
        }

        /// <summary>
        /// App Entry Point.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode()]
        [System.STAThreadAttribute()]
        public static void Main()
        {
            Raltalio.Update.App app = new Raltalio.Update.App();
            // Must come before Run so that StartupUri is already set when the loop starts.
            app.InitializeComponent();
            app.Run();
        }
    }
}
