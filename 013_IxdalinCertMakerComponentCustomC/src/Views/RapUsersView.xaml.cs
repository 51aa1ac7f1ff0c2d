/*
 * Code-behind that only loads the XAML markup for RapUsersView.
 */
namespace Ixdalin.CertMakerComponent.CustomControl.Views
{
    using System.Windows.Controls;

    public partial class RapUsersView : UserControl
    {
        public RapUsersView()
        {
            this.InitializeComponent();
        }
    }
}
