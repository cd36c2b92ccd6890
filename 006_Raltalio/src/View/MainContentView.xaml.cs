/*
 * Code-behind for the main content user control; it only loads its markup through
 * InitializeComponent.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Raltalio.View
{
    public partial class MainContentView : UserControl
    {
        public MainContentView()
        {
            // Required to initialize variables
            InitializeComponent();
        }
    }
}
