/*
 * Code-behind that only loads the XAML-defined validation view.
 */
using System.Windows;
using System.Windows.Controls;

namespace Raltalio.View
{
    public partial class ValidationView : UserControl
    {
        public ValidationView()
        {
            InitializeComponent();
        }
    }
}
