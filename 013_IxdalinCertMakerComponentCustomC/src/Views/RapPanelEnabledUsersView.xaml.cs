/*
 * Code-behind that only loads the XAML markup for RapPanelEnabledUsersView.
 */
namespace Ixdalin.CertMakerComponent.CustomControl.Views
{
    using System.Windows.Controls;

    public partial class RapPanelEnabledUsersView : UserControl
    {
        public RapPanelEnabledUsersView()
        {
            this.InitializeComponent();
        }
    }
}
