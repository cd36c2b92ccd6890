/*
 * Window whose constructor only loads its XAML markup through InitializeComponent; it holds no
 * logic of its own.
 */
using System.Windows;
using System.Windows.Interop;

using Raltalio.Common;
using Raltalio.Model;
using Raltalio.ViewModel;

namespace Raltalio.View
{
    /// <summary>
    /// Interaction logic for Dummy.xaml
    /// </summary>
    public partial class Dummy : Window
    {
        public Dummy()
        {
            InitializeComponent();
        }
    }
}
