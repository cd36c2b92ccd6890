/*
 * Code-behind for the About view; the constructor only loads the view's XAML content.
 */
using System.Windows.Controls;

namespace Raltalio.View
{
    public partial class AboutView : UserControl
    {
        public AboutView()
        {
            InitializeComponent();
        }
    }
}
