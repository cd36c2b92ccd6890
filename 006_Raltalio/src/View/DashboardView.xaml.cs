/*
 * Code-behind that only loads the XAML-defined dashboard layout.
 */
using System.Windows;
using System.Windows.Controls;

namespace Raltalio.View {
	public partial class DashboardView : UserControl {
		public DashboardView() {
			InitializeComponent();
		}

	}
}
