using System.Windows;
using System.Windows.Controls;

namespace Raltalio.View
{
    /// <summary>
    /// Interaction logic for DialogLoading.xaml
    /// </summary>
    public partial class DialogLoading : Window
    {
        /// <summary>
        /// Loading window; its content comes entirely from the XAML.
        /// </summary>
        public DialogLoading()
        {
            InitializeComponent();
        }
    }
}
