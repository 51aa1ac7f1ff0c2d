// Stand-in for AvalonWizard, a WPF wizard control (not served): the members 013's markup and code
// use: the wizard's current page, the page's wizard, the Cancelled and Finished routed events and the
// style names.
using System.Windows;
using System.Windows.Controls;

namespace AvalonWizard
{
    public enum WizardStyle
    {
        Auto,
        Aero
    }

    public class WizardPage : ContentControl
    {
        public Wizard Wizard { get; set; }
    }

    public class Wizard : Control
    {
        public static readonly RoutedEvent CancelledEvent = EventManager.RegisterRoutedEvent(
            "Cancelled", RoutingStrategy.Bubble, typeof(RoutedEventHandler), typeof(Wizard));

        public static readonly RoutedEvent FinishedEvent = EventManager.RegisterRoutedEvent(
            "Finished", RoutingStrategy.Bubble, typeof(RoutedEventHandler), typeof(Wizard));

        public event RoutedEventHandler Cancelled
        {
            add { AddHandler(CancelledEvent, value); }
            remove { RemoveHandler(CancelledEvent, value); }
        }

        public event RoutedEventHandler Finished
        {
            add { AddHandler(FinishedEvent, value); }
            remove { RemoveHandler(FinishedEvent, value); }
        }

        /// <summary>The page shown.</summary>
        public WizardPage CurrentPage { get; set; }
    }
}

namespace AvalonWizard.Mvvm
{
    /// <summary>Drives a wizard from a view model.</summary>
    public interface IWizardController
    {
    }
}
