/*
 * Code-behind for the splash window; it only loads its XAML.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Raltalio.Common.Vars;
using System.Windows.Forms;

namespace Raltalio.View
{
    public partial class DialogSplash : Window {

        public DialogSplash() {
            this.InitializeComponent();
        }
    }
}
