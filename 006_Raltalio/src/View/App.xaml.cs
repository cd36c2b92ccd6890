/*
 * Starts the WPF application. OnStartup reads the command line, attaches the exit and
 * unhandled-exception handlers, registers dialog services with ServiceLocator and shows a splash
 * window. When the splash view model raises CheckingCompleted with a change log, LoadMainWindow
 * creates the tray icon wrapper, the main window and its view model. The static
 * notifyIconComponent is shared with the main window and with the exit handler. Failures in
 * startup and in main-window loading are reported to ErrorReporting and then rethrown.
 */
using System;
using System.Windows;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using System.Linq;

using Raltalio.ErrorReporter;
using Raltalio.DialogService;
using Raltalio.Model;
using Raltalio.ViewModel;
using Raltalio.View.SystemTray;

namespace Raltalio.View
{
    public partial class App : Application
    {
        /// <summary>
        /// Set in LoadMainWindow before the main window is created. App_Exit checks it for null
        /// because the application can exit before that happens.
        /// </summary>
        public static NotifyIconWrapper notifyIconComponent;

        protected override void OnStartup(StartupEventArgs e)
        {
            try
            {
                base.OnStartup(e);
                bool isPrivate = false;

                string[] commandLineArgs = Environment.GetCommandLineArgs();
                foreach (string arg in commandLineArgs)
                {
                    string[] parts = arg.Split(':');
                    // Matches an argument such as "updated:1", comparing each part
                    // case-insensitively after trimming. An argument with more or fewer than one
                    // colon is ignored.
                    if (parts.Count() == 2 && parts[0].ToLower().Trim() == "updated" && parts[1].ToLower().Trim() == "1")
                    {
                        string path = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) + "\\";
                        // The model call runs only when an underscore-prefixed updater executable
                        // sits beside the running executable. Its path and the plain updater path
                        // are passed to the model.
                        if (System.IO.File.Exists(path + "_RaltalioUpdater.exe"))
                        {
                            Model.RaltalioModel raltalioModel = new Model.RaltalioModel();
                            raltalioModel.UpdateRaltalioUpdaterExec(path + "RaltalioUpdater.exe", path + "_RaltalioUpdater.exe");
                        }
                    }
                    if (arg.Trim() == "/private")
                    {
                        isPrivate = true;
                    }
                }

                this.Exit += App_Exit;
                
                this.DispatcherUnhandledException += App_DispatcherUnhandledException;

                ////Dialog Service
                ServiceLocator.RegisterSingleton<IDialogService, DialogService.DialogService>();
                ServiceLocator.RegisterSingleton<ISplash, DialogSplashViewModel>();
                ServiceLocator.Register<DialogService.FrameworkDialogs.OpenFile.IOpenFileDialog, DialogService.FrameworkDialogs.OpenFile.OpenFileDialogViewModel>();

                ServiceLocator.Resolve<IDialogService>().RegisterViewModelType(typeof(DialogSplash), typeof(DialogSplashViewModel));
                ServiceLocator.Resolve<IDialogService>().RegisterViewModelType(typeof(DialogLoading), typeof(DialogLoadingViewModel));

                DialogSplash ds = new DialogSplash();
                DialogSplashViewModel dsvm = new DialogSplashViewModel(isPrivate);
                ds.DataContext = dsvm;

                // All splash handlers are attached before ds.Show(), so the Loaded event cannot
                // fire before it is forwarded to the view model.
                ds.Loaded += (object s, RoutedEventArgs args) => { dsvm.OnWindowLoaded(args); };
                // The delegate is kept in a variable, declared before assignment, so the OnClosing
                // lambda can unsubscribe the exact delegate that was added.
                DialogSplashViewModel.CheckingCompletedHandler checkingCompleted = null;
                checkingCompleted = (log) => { LoadMainWindow(log); };
                dsvm.CheckingCompleted += checkingCompleted;
                // The completion handler is detached before disposal, so a later CheckingCompleted
                // from this view model can no longer reach LoadMainWindow.
                dsvm.OnClosing += (object s, EventArgs args) =>
                {
                    dsvm.CheckingCompleted -= checkingCompleted;
                    ds.Close();
                    dsvm.Dispose();

                    dsvm = null;
                    ds = null;
                    checkingCompleted = null;
                };
                ds.Show();
            }
            catch (Exception ex)
            {
                ErrorReporting.Report("Application->OnStartup", 0L, "", ex);
                throw ex;
            }
        }


        private void App_DispatcherUnhandledException(object sender, DispatcherUnhandledExceptionEventArgs e)
        {
            // The handler detaches itself first, so only the first unhandled dispatcher exception
            // reaches it and shows a message box before Current.Shutdown runs.
            this.DispatcherUnhandledException -= App_DispatcherUnhandledException;
            MessageBox.Show(e.Exception.Message, "Application Error", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK);
            Current.Shutdown();
        }

        private void App_Exit(object sender, ExitEventArgs e)
        {
            this.Exit -= App_Exit;

            // Hides the icon and then disposes the wrapper. This is skipped when LoadMainWindow
            // never ran.
            if (notifyIconComponent != null)
            {
                notifyIconComponent.myNotifyIcon.Visible = false;
                notifyIconComponent.Dispose();
            }
        }


        private void LoadMainWindow(ChangeLog log)
        {
            try
            {
                // The tray wrapper must exist before RaltalioMain, whose minimize handler reads its
                // menu.
                notifyIconComponent = new NotifyIconWrapper();
                RaltalioMain mwin = new RaltalioMain();
                MainViewModel vm = new MainViewModel();
                vm.Initialize(log);
                Current.MainWindow = mwin;

                EventHandler handler = null;
                // Runs once when the view model raises Closing: it detaches itself, disposes the
                // view model and then closes the window.
                handler = (object d, EventArgs e) =>
                {
                    vm.Closing -= handler;
                    vm.Dispose();
                    vm = null;
                    mwin.Close();
                };
                vm.Closing += handler;

                mwin.DataContext = vm;
                mwin.Show();


            }
            catch (Exception ex)
            {
                ErrorReporting.Report("App->LoadMainWindow", 0L, "", ex);
                throw ex;
            }
        }

        #region Event trigger | unused

        private void _post_FeedbackProgress(long currProgress, long maxProgress)
        {

        }

        private void _post_FeedbackCompleted(bool success, Vue.Intrn.Webpost.PostType postType)
        {

        }

        private void _post_urlStatus(Vue.Intrn.Webpost.Enum_URLStatus urlStatus)
        {

        }
        #endregion
    }
}
