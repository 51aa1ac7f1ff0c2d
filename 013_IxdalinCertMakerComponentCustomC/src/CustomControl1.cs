/*
 * A WPF control whose static constructor makes it take its template from a theme style keyed by
 * its own type.
 */
namespace Ixdalin.CertMakerComponent.CustomControl
{
    using System.Windows;
    using System.Windows.Controls;

    public class CustomControl1 : Control
    {
        static CustomControl1()
        {
            DefaultStyleKeyProperty.OverrideMetadata(
                typeof(CustomControl1), new FrameworkPropertyMetadata(typeof(CustomControl1)));
        }
    }
}
