/*
 * Code-behind for the login user control; loads XAML only.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace Raltalio.View
{
    public partial class LoginView : UserControl
    {
        public LoginView()
        {
            // Required to initialize variables
            InitializeComponent();
        }
    }
}
