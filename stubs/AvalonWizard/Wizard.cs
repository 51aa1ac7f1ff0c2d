// Stand-in for AvalonWizard, a WPF wizard control (not served): the members 013's markup and code
// use. The wizard holds its items as WizardPage pages (Content the item, Wizard set) and shows the
// current page (CurrentPage) with Back, Next, Finish and Cancel as the page shows and allows them
// (Themes/Generic.xaml); it runs the page's InitializeCommand when the page comes into view and its
// CommitCommand when it is left with Next or Finish, and raises Finished and Cancelled.
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

[assembly: ThemeInfo(ResourceDictionaryLocation.None, ResourceDictionaryLocation.SourceAssembly)]

namespace AvalonWizard
{
    public enum WizardStyle
    {
        Auto,
        Aero
    }

    /// <summary>A page of the wizard: its header, the buttons it shows and allows, its commands.</summary>
    public class WizardPage : ContentControl
    {
        public static readonly DependencyProperty HeaderProperty = Register<object>("Header");
        public static readonly DependencyProperty ShowBackProperty = Register<bool>("ShowBack");
        public static readonly DependencyProperty ShowNextProperty = Register<bool>("ShowNext");
        public static readonly DependencyProperty ShowCancelProperty = Register<bool>("ShowCancel");
        public static readonly DependencyProperty AllowBackProperty = Register<bool>("AllowBack");
        public static readonly DependencyProperty AllowNextProperty = Register<bool>("AllowNext");
        public static readonly DependencyProperty AllowCancelProperty = Register<bool>("AllowCancel");
        public static readonly DependencyProperty AllowFinishProperty = Register<bool>("AllowFinish");
        public static readonly DependencyProperty IsFinishPageProperty = Register<bool>("IsFinishPage");
        public static readonly DependencyProperty InitializeCommandProperty = Register<ICommand>("InitializeCommand");
        public static readonly DependencyProperty CommitCommandProperty = Register<ICommand>("CommitCommand");

        private static DependencyProperty Register<T>(string name)
        {
            return DependencyProperty.Register(name, typeof(T), typeof(WizardPage));
        }

        public Wizard Wizard { get; set; }

        public object Header { get { return GetValue(HeaderProperty); } set { SetValue(HeaderProperty, value); } }
        public bool ShowBack { get { return (bool)GetValue(ShowBackProperty); } set { SetValue(ShowBackProperty, value); } }
        public bool ShowNext { get { return (bool)GetValue(ShowNextProperty); } set { SetValue(ShowNextProperty, value); } }
        public bool ShowCancel { get { return (bool)GetValue(ShowCancelProperty); } set { SetValue(ShowCancelProperty, value); } }
        public bool AllowBack { get { return (bool)GetValue(AllowBackProperty); } set { SetValue(AllowBackProperty, value); } }
        public bool AllowNext { get { return (bool)GetValue(AllowNextProperty); } set { SetValue(AllowNextProperty, value); } }
        public bool AllowCancel { get { return (bool)GetValue(AllowCancelProperty); } set { SetValue(AllowCancelProperty, value); } }
        public bool AllowFinish { get { return (bool)GetValue(AllowFinishProperty); } set { SetValue(AllowFinishProperty, value); } }
        public bool IsFinishPage { get { return (bool)GetValue(IsFinishPageProperty); } set { SetValue(IsFinishPageProperty, value); } }
        public ICommand InitializeCommand { get { return (ICommand)GetValue(InitializeCommandProperty); } set { SetValue(InitializeCommandProperty, value); } }
        public ICommand CommitCommand { get { return (ICommand)GetValue(CommitCommandProperty); } set { SetValue(CommitCommandProperty, value); } }
    }

    public class Wizard : ItemsControl
    {
        public static readonly RoutedEvent CancelledEvent = EventManager.RegisterRoutedEvent(
            "Cancelled", RoutingStrategy.Bubble, typeof(RoutedEventHandler), typeof(Wizard));

        public static readonly RoutedEvent FinishedEvent = EventManager.RegisterRoutedEvent(
            "Finished", RoutingStrategy.Bubble, typeof(RoutedEventHandler), typeof(Wizard));

        public static readonly DependencyProperty CurrentPageProperty = DependencyProperty.Register(
            "CurrentPage", typeof(WizardPage), typeof(Wizard), new PropertyMetadata(null, OnCurrentPageChanged));

        static Wizard()
        {
            DefaultStyleKeyProperty.OverrideMetadata(typeof(Wizard), new FrameworkPropertyMetadata(typeof(Wizard)));
        }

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
        public WizardPage CurrentPage
        {
            get { return (WizardPage)GetValue(CurrentPageProperty); }
            set { SetValue(CurrentPageProperty, value); }
        }

        protected override bool IsItemItsOwnContainerOverride(object item)
        {
            return item is WizardPage;
        }

        protected override DependencyObject GetContainerForItemOverride()
        {
            return new WizardPage();
        }

        /// <summary>The pages are made in order (the items panel does not virtualize): the first one is shown.</summary>
        protected override void PrepareContainerForItemOverride(DependencyObject element, object item)
        {
            base.PrepareContainerForItemOverride(element, item);
            var page = (WizardPage)element;
            page.Wizard = this;
            page.Visibility = Visibility.Collapsed;
            if (CurrentPage == null)
            {
                CurrentPage = page;
            }
        }

        private static void OnCurrentPageChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var left = e.OldValue as WizardPage;
            if (left != null)
            {
                left.Visibility = Visibility.Collapsed;
            }
            var page = e.NewValue as WizardPage;
            if (page != null)
            {
                page.Visibility = Visibility.Visible;
                Run(page.InitializeCommand);
            }
        }

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            OnClick("PART_Back", () => Move(-1));
            OnClick("PART_Next", () =>
            {
                Run(CurrentPage.CommitCommand);
                Move(1);
            });
            OnClick("PART_Finish", () =>
            {
                Run(CurrentPage.CommitCommand);
                RaiseEvent(new RoutedEventArgs(FinishedEvent, this));
            });
            OnClick("PART_Cancel", () => RaiseEvent(new RoutedEventArgs(CancelledEvent, this)));
        }

        private void OnClick(string part, Action action)
        {
            ((Button)GetTemplateChild(part)).Click += (sender, e) => action();
        }

        private void Move(int step)
        {
            int index = ItemContainerGenerator.IndexFromContainer(CurrentPage) + step;
            if (index >= 0 && index < Items.Count)
            {
                CurrentPage = (WizardPage)ItemContainerGenerator.ContainerFromIndex(index);
            }
        }

        private static void Run(ICommand command)
        {
            if (command != null && command.CanExecute(null))
            {
                command.Execute(null);
            }
        }
    }
}

namespace AvalonWizard.Mvvm
{
    /// <summary>Drives a wizard from a view model.</summary>
    public interface IWizardController
    {
    }
}
