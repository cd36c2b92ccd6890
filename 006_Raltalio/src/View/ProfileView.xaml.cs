using System.Windows;
using System.Windows.Controls;

namespace Raltalio.View
{
	/// <summary>
	/// Interaction logic for ProfileView.xaml
	/// </summary>
	public partial class ProfileView : UserControl
	{
		/// <summary>
		/// Profile panel; its layout comes entirely from the XAML.
		/// </summary>
		public ProfileView()
		{
			this.InitializeComponent();
		}
	}
}
