/*
 * Code-behind for the login-processing view; the constructor only loads the view's XAML content.
 */
using System.Windows.Controls;

namespace Raltalio.View
{
    public partial class LoginProcessingView : UserControl
    {
        public LoginProcessingView()
        {
            InitializeComponent();
        }
    }
}
