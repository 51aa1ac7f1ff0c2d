/*
 * Code-behind for a two-field time entry. tmrFirst and tmrSecond hold hours and minutes in HHMM
 * mode, or minutes and seconds otherwise, and their combined value first × 60 + second is checked
 * against a range. DisplayTimeControl must be called before use, to set the range, the initial
 * value and the event subscriptions. Plus and minus steps then clamp the fields and refresh the
 * text. The OK command stores the total in TimeValue and raises OnOKEvent.
 */
using System.Windows;
using System.Windows.Controls;
using SimpleDelegateCommand = Net_CustomUI.UserAuthorityWPF.SimpleDelegateCommand;

namespace Net_CustomUI
{
    /// <summary>
    /// Interaction logic for RPSTimeControl.xaml
    /// </summary>
    public partial class RPSTimeControl : UserControl
    {
        public event OKHandler OnOKEvent;
        SimpleDelegateCommand okCommand;
        public SimpleDelegateCommand OKCommand
        {
            get { return okCommand; }
        }

        /// <summary>
        /// The range fields below use the same unit as first × 60 + second.
        /// </summary>
        eTimeControlType eTime = eTimeControlType.HHMM;
        int MinValue;
        int MaxValue;
        int DefaultVal;
        /// <summary>
        /// EndValue / 60, used only in the range message; the division is integer, e.g. 3600 gives
        /// 60.
        /// </summary>
        int MaxValue_MM;
        public int TimeValue
        {
            get;
            set;
        }

        public RPSTimeControl()
        {
            okCommand = new SimpleDelegateCommand((x) => this.btnOK_Click(x));
            InitializeComponent();
            tmrFirst.SetFocus();
        }

        void tmrValue_OnPlusValueChangeEvent()
        {
            ValidateData_Plus();
        }

        void tmrValue_OnMinusValueChangeEvent()
        {
            ValidateData_Minus();
        }

        /// <summary>
        /// Example with DefaultVal 0, MinValue 30 and MaxValue 3600: 00:00 stays 00:00, and 00:10
        /// becomes 00:30 with the first field reset to its minimum. A total above 3600 resets only
        /// the second field.
        /// </summary>
        private void ValidateData_Plus()
        {
            int tmpMins = tmrFirst.Value * 60 + tmrSecond.Value;
            if (tmpMins == DefaultVal)
            {
                tmrFirst.Value = tmrFirst.MinValue;
                tmrSecond.Value = DefaultVal;
            }
            else if (tmpMins < MinValue)
            {
                tmrFirst.Value = tmrFirst.MinValue;
                tmrSecond.Value = MinValue;
            }      
            else if (tmpMins > MaxValue)
            {
                tmrSecond.Value = tmrSecond.MinValue;
            }

            txtTimeValue.Text = tmrFirst.Value.ToString("d2") + ":" + tmrSecond.Value.ToString("d2");
        }

        /// <summary>
        /// Stepping down, a total below MinValue snaps to the default rather than the minimum, so
        /// with MinValue 30 and DefaultVal 0, 00:29 becomes 00:00.
        /// </summary>
        private void ValidateData_Minus()
        {
            int tmpMins = tmrFirst.Value * 60 + tmrSecond.Value;
            if (tmpMins < MinValue)
            {
                tmrFirst.Value = tmrFirst.MinValue;
                tmrSecond.Value = DefaultVal;
            }
            else if (tmpMins > MaxValue)
            {
                tmrSecond.Value = tmrSecond.MinValue;
            }

            txtTimeValue.Text = tmrFirst.Value.ToString("d2") + ":" + tmrSecond.Value.ToString("d2");
        }
        
        void txtValue_LostFocus(object sender, RoutedEventArgs e)
        {

        }

        private void btnCancel_Click(object sender, RoutedEventArgs e)
        {

        }

        /// <summary>
        /// The value is split with / and %, so 125 shows as 02:05. When value equals DefaultValue
        /// the text shows 00:00, while the fields still hold the split value.
        /// </summary>
        public void DisplayTimeControl(eTimeControlType ctrlType, string title, int value, int StartValue, int EndValue, int DefaultValue)
        {
            this.eTime = ctrlType;
            this.TimeValue = value;

            tmrSecond.MinValue = 0;
            tmrSecond.MaxValue = 59;

            this.MinValue = StartValue;
            this.MaxValue = EndValue;
            MaxValue_MM = EndValue / 60;
            this.DefaultVal = DefaultValue;

            if (ctrlType == eTimeControlType.HHMM)
            {
                tmrFirst.MinValue = 0;
                tmrFirst.MaxValue = 23;
                tmrFirst.TextDisplay = "hh:";

                tmrSecond.TextDisplay = "mm:";
            }
            else
            {
                tmrFirst.MinValue = 0;
                tmrFirst.MaxValue = 60;
                tmrFirst.TextDisplay = "mm:";

                tmrSecond.TextDisplay = "ss:";
            }

            int first = value / 60;
            int second = value % 60;

            tmrFirst.Value = first;
            tmrSecond.Value = second;
            if (value == DefaultValue)
            {
                txtTimeValue.Text = "00:00";
            }
            else
            {
                txtTimeValue.Text = tmrFirst.Value.ToString("d2") + ":" + tmrSecond.Value.ToString("d2");
            }


            // Each call subscribes again, so calling this method twice on one control runs each
            // handler twice per change.
            tmrFirst.txtValue.LostFocus += new RoutedEventHandler(txtValue_LostFocus);
            tmrFirst.OnPlusValueChangeEvent += new TimerControl.PlusChangeHandler(tmrValue_OnPlusValueChangeEvent);
            tmrFirst.OnMinusValueChangeEvent += new TimerControl.MinusChangeHandler(tmrValue_OnMinusValueChangeEvent);

            tmrSecond.txtValue.LostFocus += new RoutedEventHandler(txtValue_LostFocus);
            tmrSecond.OnPlusValueChangeEvent += new TimerControl.PlusChangeHandler(tmrValue_OnPlusValueChangeEvent);
            tmrSecond.OnMinusValueChangeEvent += new TimerControl.MinusChangeHandler(tmrValue_OnMinusValueChangeEvent);
        }

        /// <summary>
        /// A total strictly between DefaultVal and MinValue, or above MaxValue, is rejected with a
        /// message and corrected without raising OnOKEvent. A total equal to DefaultVal is
        /// accepted, which is how 00:00 disables. Example with 0, 30 and 3600: 00:15 becomes 00:30,
        /// while 00:00 and 00:45 are stored.
        /// </summary>
        private void btnOK_Click(object sender)
        {
            int totValue = tmrFirst.Value * 60 + tmrSecond.Value;
            if (totValue >DefaultVal && totValue < MinValue)
            {
                MessageBox.Show("Data is not in a valid range. The value entered as MM:SS range between " + MinValue + " sec to " + MaxValue_MM + " minutes. To disable use 00:00.", "Invalid Entry");
                tmrSecond.Value = MinValue;
                txtTimeValue.Text = tmrFirst.Value.ToString("d2") + ":" + tmrSecond.Value.ToString("d2");
                return;
            }
            else if (totValue > MaxValue)
            {
                MessageBox.Show("Data is not in a valid range. The value entered as MM:SS range between " + MinValue + " sec to " + MaxValue_MM + " minutes. To disable use 00:00.", "Invalid Entry");
                // Above the maximum, the first field goes to its own maximum and the second to 0.
                tmrFirst.Value = tmrFirst.MaxValue;
                tmrSecond.Value = tmrSecond.MinValue;
                txtTimeValue.Text = tmrFirst.Value.ToString("d2") + ":" + tmrSecond.Value.ToString("d2");
                return;
            }

            this.TimeValue = totValue;

            if (OnOKEvent != null)
                OnOKEvent();
        }

        public delegate void OKHandler();
    }
}
