/*
 * Code-behind for a user control that only loads its markup, through the InitializeComponent call
 * in the constructor.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Raltalio.View
{
	public partial class DashboardAutoFollowBackView : UserControl
	{
		public DashboardAutoFollowBackView()
		{
			// Required to initialize variables
			InitializeComponent();
		}
	}
}
