/*
 * Implements a numeric up/down input: a text box plus plus and minus commands, with the mouse
 * wheel routed to the same handlers. Stepping past MaxValue wraps to MinValue and stepping below
 * MinValue wraps to MaxValue. Value is a two-way dependency property whose coercion rejects
 * out-of-range values. The text box pushes its text into the binding on every change and blocks
 * non-digit typing. Stepping only happens while the text box is editable, and each step raises the
 * matching plus or minus event.
 */
using System.Windows.Controls;
using SimpleDelegateCommand = Net_CustomUI.UserAuthorityWPF.SimpleDelegateCommand;
using System.Windows;
using System.Windows.Input;
using System.ComponentModel;
using System.Text.RegularExpressions;

namespace Net_CustomUI
{
    /// <summary>
    /// Interaction logic for TimerControl.xaml
    /// </summary>
    public partial class TimerControl : UserControl, INotifyPropertyChanged
    {
        public delegate void PlusChangeHandler();
        public event PlusChangeHandler OnPlusValueChangeEvent;

        public delegate void MinusChangeHandler();
        public event MinusChangeHandler OnMinusValueChangeEvent;

        public TimerControl()
        {
            // Commands are created before InitializeComponent so the XAML bindings find them
            // non-null; the properties raise no change notification, so assigning later would go
            // unseen.
            plusCommand = new SimpleDelegateCommand((x) => btnPlus_Click(x));
            minusCommand = new SimpleDelegateCommand((x) => btnMinus_Click(x));

            InitializeComponent();
        }

        private void btnPlus_Click(object sender)
        {
            if (txtValue.IsReadOnly==false)
            {
                int currentVal = Value;
                int nextVal = currentVal + 1;
                // Example: with MinValue 0, MaxValue 59 and Value 59, a plus step gives 60, which
                // exceeds MaxValue, so Value wraps to 0.
                if (nextVal > MaxValue)
                {
                    Value = MinValue;
                }
                else 
                {
                    Value = nextVal;
                }

                if (OnPlusValueChangeEvent != null)
                {
                    OnPlusValueChangeEvent();
                }
            }
        }

        private void btnMinus_Click(object sender)
        {
            if (txtValue.IsReadOnly==false)
            {
                int currentVal = Value;
                int nextVal = currentVal - 1;
                if (nextVal < MinValue)
                {
                    Value = MaxValue;
                }
                else {
                    Value = nextVal;
                }

                if (OnMinusValueChangeEvent != null)
                {
                    OnMinusValueChangeEvent();
                }
            }
        }

        /// <summary>
        /// Defaults to 0 and binds two-way, so bound sources receive stepped values without extra
        /// binding setup.
        /// </summary>
        public static readonly DependencyProperty ValueProperty = DependencyProperty.Register("Value",typeof(int),typeof(TimerControl),new FrameworkPropertyMetadata(0, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
            new PropertyChangedCallback(OnValuePropertyChanged),
            new CoerceValueCallback(OnCoerceTimeProperty)), new ValidateValueCallback(OnValidateValueProperty));

        public int Value
        {
            get
            {
                return (int)GetValue(ValueProperty);
            }
            set
            {
                SetValue(ValueProperty, value);
            }
        }

        /// <summary>
        /// An out-of-range value is replaced by the current Value, so the set has no effect instead
        /// of clamping or throwing.
        /// </summary>
        private static object OnCoerceTimeProperty(DependencyObject sender, object data)
        {
            int objValue = (int)data;
            TimerControl cbtimer = sender as TimerControl;
            if (objValue < cbtimer.MinValue || objValue > cbtimer.MaxValue)
            {
                return cbtimer.Value;
            }
            return data;
        }

        private static bool OnValidateValueProperty(object data)
        {
            return true;
        }

        private static void OnValuePropertyChanged(DependencyObject source, DependencyPropertyChangedEventArgs e)
        {
        }

        /// <summary>
        /// Both bounds default to 0 and are plain fields, so until they are set only 0 survives
        /// coercion. Changing them does not re-coerce the current Value.
        /// </summary>
        private int mMinValue = 0;
        public int MinValue
        {
            get {
                return mMinValue;
            }
            set {
                mMinValue = value;
            }
        }

        private int mMaxValue = 0;
        public int MaxValue
        {
            get
            {
                return mMaxValue;
            }
            set {
                mMaxValue = value;
            }
        }

        private string txtDisplay;
        public string TextDisplay
        {
            get {
                return txtDisplay;
            }
            set {
                txtDisplay = value;
                OnPropertyChanged("TextDisplay");
            }
        }

        private void txtValue_TextChanged(object sender, TextChangedEventArgs e)
        {
            TextBox t = sender as TextBox;
            // Pushes the typed text to the bound source immediately rather than waiting for focus
            // loss.
            t.GetBindingExpression(TextBox.TextProperty).UpdateSource();
        }

        public event PropertyChangedEventHandler PropertyChanged;
        protected void OnPropertyChanged(string name)
        {
            PropertyChangedEventHandler handler = PropertyChanged;
            if (handler != null)
            {
                handler(this, new PropertyChangedEventArgs(name));
            }
        }

        private SimpleDelegateCommand plusCommand;
        public SimpleDelegateCommand PlusCommand
        {
            get { return plusCommand; }
        }

        private SimpleDelegateCommand minusCommand;
        public SimpleDelegateCommand MinusCommand
        {
            get { return minusCommand; }
        }

        private bool IsValidNumber(string value)
        {
            Regex regex = new Regex("[^0-9]+");
            // Returns true when the text contains any non-digit character, despite the name.
            return regex.IsMatch(value);
        }

        private void txtValue_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            // Marking such input handled blocks it, so only digits can be typed.
            e.Handled = IsValidNumber(e.Text);
        }

        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {

        }

        /// <summary>
        /// Passing true locks the control: the text box becomes read-only and both buttons are
        /// disabled, which also makes the step handlers do nothing.
        /// </summary>
        public void EnableDisableControl(bool status)
        {
            txtValue.IsReadOnly = status;
            btnPlus.IsEnabled = !status;
            btnMinus.IsEnabled = !status;
        }

        public void SetFocus()
        {
            Keyboard.Focus(txtValue);
            txtValue.Focus();
            // Selecting all text means the next digits typed replace the current value.
            txtValue.SelectAll();
        }

        private void txtValue_MouseWheel(object sender, MouseWheelEventArgs e)
        {

            // Any non-positive delta counts as a minus step.
            if (e.Delta > 0)
            {
                this.btnPlus_Click(null);
            }
            else
            {
                this.btnMinus_Click(null);
            }
        }
    }
}
