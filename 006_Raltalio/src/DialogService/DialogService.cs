/*
 * Maps view model types to window types and opens those windows, using registered views to find
 * the owner window of a given view model. Views join a set either by calling Register or through
 * the IsRegisteredView attached property. A view leaves the set through Unregister, or when its
 * window closes. RegisterViewModelType must run before any ShowDialog for that view model type.
 * The most recently opened window is kept in one field, so each new ShowDialog first closes the
 * previous one. Message boxes and file or folder dialogs go through the same owner lookup, which
 * needs the owner view model to be the DataContext of exactly one registered view.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using Raltalio.DialogService.FrameworkDialogs;
using System.Windows.Forms;
using Raltalio.DialogService.FrameworkDialogs.FolderBrowse;
using Raltalio.DialogService.FrameworkDialogs.OpenFile;

namespace Raltalio.DialogService
{
    internal class DialogService : IDialogService
    {
        public DialogService()
        {
            this.views = new HashSet<FrameworkElement>();
            this.viewModelMappings = new Dictionary<Type, Type>();
        }


        #region Attached Properties

        /// <summary>
        /// Setting this attached property to true on an element registers it with the dialog
        /// service resolved from ServiceLocator, and setting it to false unregisters it, so views
        /// can join from XAML without code-behind.
        /// </summary>
        public static readonly DependencyProperty IsRegisteredViewProperty = DependencyProperty.RegisterAttached("IsRegisteredView",
            typeof(bool), typeof(DialogService), new UIPropertyMetadata(new PropertyChangedCallback(IsRegisteredViewPropertyChanged)));

        public static bool GetIsRegisteredView(FrameworkElement target)
        {
            return (bool)target.GetValue(IsRegisteredViewProperty);
        }

        public static void SetIsRegisteredView(FrameworkElement target, bool value)
        {
            target.SetValue(IsRegisteredViewProperty, value);
        }

        private static void IsRegisteredViewPropertyChanged(DependencyObject target, DependencyPropertyChangedEventArgs e)
        {
            // In the designer no registration happens, so design-time rendering never reaches
            // ServiceLocator.
            if (DesignerProperties.GetIsInDesignMode(target))
                return;

            var element = target as FrameworkElement;
            if (element != null)
            {
                var isRegistered  = (bool)e.NewValue;
                var wasRegistered = (bool)e.OldValue;

                // Register throws when the element has no containing Window. An element inside a
                // Window is only in it once loaded, so until then it registers on Loaded.
                if (isRegistered)
                {
                    // A Window is its own container; any other element can register at once only
                    // if GetWindow already finds its window.
                    if (element is Window || Window.GetWindow(element) != null)
                        ServiceLocator.Resolve<IDialogService>().Register(element);
                    else
                    {
                        RoutedEventHandler loaded = null;
                        // The handler detaches itself before registering, so a later Loaded
                        // (raised again when the element re-enters the tree) does not call
                        // Register a second time, which would throw for a duplicate.
                        loaded = (s, args) => { element.Loaded -= loaded; ServiceLocator.Resolve<IDialogService>().Register(element); };
                        element.Loaded += loaded;
                    }
                }
                else
                    ServiceLocator.Resolve<IDialogService>().Unregister(element);
            }
        }

        #endregion

        #region IDialogService Members

        /// <summary>
        /// Rejects null and duplicate views, and views with no containing window; each accepted
        /// view adds one Closed handler on its window.
        /// </summary>
        public void Register(FrameworkElement view)
        {
            if (view == null)
                throw new ArgumentNullException("view");
            if (this.views.Contains(view))
                throw new ArgumentException("View is already registered");

            // When the view is itself a Window, that Window is what is watched for closing.
            Window window = view as Window ?? Window.GetWindow(view);
            if (window == null)
                throw new InvalidOperationException("View is not contained within a Window.");

            // Watch for the View/Window closing
            window.Closed += this.OwnerClosed;

            this.views.Add(view);
        }

        /// <summary>
        /// Only removes the view from the set and throws if it is not there; the Closed handler
        /// added by Register stays attached.
        /// </summary>
        public void Unregister(FrameworkElement view)
        {
            if (!this.views.Contains(view))
                throw new ArgumentException("View has not been registered");

            this.views.Remove(view);
        }

        /// <summary>
        /// The map is keyed by view model type, so each view model type has one window type, and a
        /// second registration for the same view model type throws even if the view type differs.
        /// </summary>
        public void RegisterViewModelType(Type viewType, Type viewModelType)
        {
            if (viewType == null)
                throw new ArgumentNullException("viewType");
            if (viewModelType == null)
                throw new ArgumentNullException("viewModelType");
            if (this.viewModelMappings.ContainsKey(viewModelType))
                throw new ArgumentException("ViewModel type has already been registered");

            this.viewModelMappings[viewModelType] = viewType;
        }

        /// <summary>
        /// Closes the previously tracked window before checking arguments, so even a call that then
        /// throws closes it. The new window is shown modelessly with Show, so the method returns
        /// true at once, before the user does anything.
        /// </summary>
        public bool? ShowDialog(object ownerViewModel, object viewModel)
        {
            if (_dialog != null)
                _dialog.Close();

            if (ownerViewModel == null)
                throw new ArgumentNullException("ownerViewModel");
            if (viewModel == null)
                throw new ArgumentNullException("viewModel");
            // Lookup uses the exact runtime type, so a subclass of a registered view model type
            // counts as unregistered.
            if (!this.viewModelMappings.ContainsKey(viewModel.GetType()))
                throw new ArgumentException("Unregistered ViewModel type");

            // Find the view model's view
            var windowType = this.viewModelMappings[viewModel.GetType()];
            
            // Create our Window and add our ViewMode
            var window = Activator.CreateInstance(windowType) as Window;
            // The mapped type needs a public parameterless constructor and must derive from
            // Window; otherwise the as-cast gives null and this assignment throws.
            window.Owner = this.FindOwnerWindow(ownerViewModel);
            window.DataContext = viewModel;

            // Only the latest window is tracked; CloseDialog and the next ShowDialog close this
            // one.
            _dialog = window;
            
            // Show that thing!
            window.Show();
            
            // Return the dialog result fo the caller
            return true;
        }

        /// <summary>
        /// Same as the owner overload, but no owner lookup is made and the window gets no Owner.
        /// </summary>
        public bool? ShowDialog(object viewModel)
        {
            if (_dialog != null)
                _dialog.Close();

            if (viewModel == null)
                throw new ArgumentNullException("viewModel");
            if (!this.viewModelMappings.ContainsKey(viewModel.GetType()))
                throw new ArgumentException("Unregistered ViewModel type");

            // Find the view model's view
            var windowType = this.viewModelMappings[viewModel.GetType()];

            // Create our Window and add our ViewMode
            var window = Activator.CreateInstance(windowType) as Window;
            window.DataContext = viewModel;

            _dialog = window;

            // Show that thing!
            window.Show();

            // Return the dialog result fo the caller
            return true;
        }

        /// <summary>
        /// Unlike the other overloads it blocks in Window.ShowDialog and returns that result; any
        /// exception, argument errors included, is caught and returned as false.
        /// </summary>
        public bool? ShowDialog<T>(object viewModel) where T : Window
        {
            try
            {
                if (_dialog != null)
                    _dialog.Close();

                if (viewModel == null)
                    throw new ArgumentNullException("viewModel");
                if (!this.viewModelMappings.ContainsKey(viewModel.GetType()))
                    throw new ArgumentException("Unregistered ViewModel type");

                // Find the view model's view
                var windowType = this.viewModelMappings[viewModel.GetType()];

                // Create our Window and add our ViewMode
                var window = Activator.CreateInstance(windowType) as Window;
                window.DataContext = viewModel;

                _dialog = window;

                // Show that thing!
                return window.ShowDialog();
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        /// <summary>
        /// Closes the latest tracked window but keeps the reference, so later calls close it again.
        /// </summary>
        public void CloseDialog(){
            if (_dialog != null)
                _dialog.Close();
        }

        /// <summary>
        /// Owner lookup follows FindOwnerWindow's rules; an empty text or caption is rejected
        /// before anything is shown.
        /// </summary>
        public MessageBoxResult ShowMessageBox(object ownerViewModel, string messageBoxText, string caption, MessageBoxButton button, MessageBoxImage icon)
        {
            if (ownerViewModel == null)
                throw new ArgumentNullException("ownerViewModel");
            if (String.IsNullOrEmpty(messageBoxText))
                throw new ArgumentException("Specify messageBoxText");
            if (String.IsNullOrEmpty(caption))
                throw new ArgumentException("Specify caption");

            // Find owner Window
            Window owner = this.FindOwnerWindow(ownerViewModel);

            // Show MessageBox
            return System.Windows.MessageBox.Show(owner, messageBoxText, caption, button, icon);
        }


        /// <summary>
        /// Wraps the caller's settings object in an OpenFileDialog and shows it over the owner's
        /// window, wrapped in WindowWrapper; the result is the Windows Forms DialogResult.
        /// </summary>
        public DialogResult ShowOpenFileDialog(object ownerViewModel, IOpenFileDialog openFileDialog)
        {
            if (ownerViewModel == null)
                throw new ArgumentNullException("ownerViewModel");
            if (openFileDialog == null)
                throw new ArgumentNullException("openFileDialog");

            var dlg = new FrameworkDialogs.OpenFile.OpenFileDialog(openFileDialog);
            return dlg.ShowDialog(new WindowWrapper(this.FindOwnerWindow(ownerViewModel)));
        }

        /// <summary>
        /// Same flow as ShowOpenFileDialog, for folder selection.
        /// </summary>
        public DialogResult ShowFolderBrowserDialog(object ownerViewModel, IFolderBrowserDialog folderBrowserDialog)
        {
            if (ownerViewModel == null)
                throw new ArgumentNullException("ownerViewModel");
            if (folderBrowserDialog == null)
                throw new ArgumentNullException("folderBrowserDialog");

            var dlg = new FrameworkDialogs.FolderBrowse.FolderBrowserDialog(folderBrowserDialog);
            return dlg.ShowDialog(new WindowWrapper(this.FindOwnerWindow(ownerViewModel)));
        }

        #endregion


        #region Private Helpers

        /// <summary>
        /// Matches by reference equality on DataContext, so an equal but separate view model object
        /// is not found. If two registered views share the same view model, SingleOrDefault throws
        /// InvalidOperationException instead of picking one.
        /// </summary>
        private Window FindOwnerWindow(object viewModel)
        {
            // Find registered View based on matching DataContext
            var view = this.views.SingleOrDefault(v => ReferenceEquals(v.DataContext, viewModel));
            if (view == null)
                throw new ArgumentException("Viewmodel is not referenced by any registered View.");

            // Get View's Window
            Window window = view as Window ?? Window.GetWindow(view);
            if (window == null)
                throw new InvalidOperationException("View is not contained within a Window.");

            // Return Window
            return window;
        }

        /// <summary>
        /// Register adds one Closed handler per view, so a window holding three registered views
        /// runs this three times; the first run removes all three views and the later runs find
        /// none left.
        /// </summary>
        private void OwnerClosed(object sender, EventArgs e)
        {
            var owner = sender as Window;
            if (owner == null)
                return;

            owner.Closed -= this.OwnerClosed;

            // Remove view
            var ownerViews = this.views.Where(view => Window.GetWindow(view) == owner).ToArray();
            foreach (var view in ownerViews)
                this.Unregister(view);
        }

        #endregion

        #region Fields

        /// <summary>
        /// Registered views, searched by FindOwnerWindow for owner lookup.
        /// </summary>
        private HashSet<FrameworkElement>      views;
        /// <summary>
        /// Maps a view model type (key) to the window type created for it.
        /// </summary>
        private Dictionary<Type, Type>         viewModelMappings;
        /// <summary>
        /// The most recently opened dialog window, or null before the first ShowDialog.
        /// </summary>
        private Window                         _dialog;

        #endregion

    }
}
