/*
 * Code-behind for the dashboard user control; it only loads the XAML through InitializeComponent.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using Raltalio.ViewModel;
using Raltalio.DialogService;
using System.Windows.Controls.Primitives;

namespace Raltalio.View
{
    public partial class DashboardMainView : UserControl
    {
        public DashboardMainView()
        {
            // Required to initialize variables
            InitializeComponent();
        }

    }
}
