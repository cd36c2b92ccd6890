using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Raltalio.Common.Subscriptions;
using Raltalio.Common.Settings;
using Raltalio.Common.Vars;
using System.Windows.Forms;
using Raltalio.Common.Vars.XMLKicks;

namespace Raltalio.View
{
    public partial class DialogSplash : Window {

        /// <summary>
        /// Loading splash; the XAML centres it on screen and sizes it to its content.
        /// </summary>
        public DialogSplash() {
            this.InitializeComponent();
        }
    }
}
