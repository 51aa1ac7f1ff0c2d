using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using ConfigWizard;
using Net_CustomUI;
using Xunit;

namespace NetCustomUI.Tests
{
    // The two Windows Forms dialogs, driven as a user would (one at a time: the class runs its tests
    // in turn). Time zones and images come from scripts/setup.d/40-customui.sh.
    public class DialogTests
    {
        private static T Find<T>(Form form, string name) where T : Control
        {
            return (T)form.Controls.Find(name, true).Single();
        }

        [Fact]
        public void TimezoneSelectorOpensOnTheGivenOffsetAndHandsBackThePickedZone()
        {
            var selector = new TimezoneSelector { sHours = "330", sSign = "0" };
            selector.Show();
            var combo = Find<MTGCComboBox>(selector, "cbotimezone");
            Assert.Equal("[UTC+05:30]", combo.Text);
            Assert.Equal(new[] { "05", "30" }, new[] { selector.m_HoursUTC, selector.m_MinsUTC });

            // A mouse pick: the selection changes while the list is dropped down, then the list closes.
            combo.DroppedDown = true;
            combo.SelectedIndex = combo.Items.Cast<MTGCComboBoxItem>().ToList().FindIndex(i => i.Col2.Contains("Eastern Time"));
            combo.DroppedDown = false;
            Find<Button>(selector, "btnOk").PerformClick();
            Assert.False(selector.Visible);
            Assert.Equal("[UTC-05:00]", combo.Text);
            Assert.Equal(new[] { "05", "00", "1" }, new[] { selector.m_HoursUTC, selector.m_MinsUTC, selector.sSign });
            selector.Dispose();
        }

        [Fact]
        public void TimezoneSelectorCancelLeavesNoOffset()
        {
            var selector = new TimezoneSelector { sHours = "0", sSign = "0" };
            selector.Show();
            Assert.Equal("[UTC]", Find<MTGCComboBox>(selector, "cbotimezone").Text);
            Find<Button>(selector, "btnCancel").PerformClick();
            Assert.False(selector.Visible);
            Assert.Equal(new[] { "", "" }, new[] { selector.m_HoursUTC, selector.m_MinsUTC });
            selector.Dispose();
        }

        [Fact]
        public void TimezoneSelectorWithoutAnOffsetOpensOnTheLocalZone()
        {
            var selector = new TimezoneSelector();
            selector.Show();
            Assert.True(selector.Visible);
            Assert.StartsWith("[UTC", Find<MTGCComboBox>(selector, "cbotimezone").Text);
            selector.Dispose();
        }

        // Opens the dialog on the values given, lets act work on it once shown, then returns the
        // result and the values handed back.
        private static long PointDialog(ref int type, ref int response, ref int style, Action<frmPointType_Response> act)
        {
            var dialog = new frmPointType_Response();
            dialog.Shown += (s, e) => act(dialog);
            string text = "Point 12", help = "RPS.chm";
            int typeTopic = 1, styleTopic = 2, responseTopic = 3;
            return dialog.DisplayPointType_Response(ref type, ref response, ref style, ref text, ref help, ref typeTopic, ref styleTopic, ref responseTopic);
        }

        [Fact]
        public void PointTypeDialogSavesTheEditedTypeResponseAndCircuitStyle()
        {
            int type = (int)PointType.FirePoint, response = 1, style = 0;
            List<string> single = null, dual = null;
            long result = PointDialog(ref type, ref response, ref style, dialog =>
            {
                var responses = Find<ComboBox>(dialog, "cmbPointResponse");
                single = responses.Items.Cast<string>().ToList();
                Assert.Equal("1", responses.Text);
                Find<ComboBox>(dialog, "cmbCircuitStyle").SelectedValue = 1;
                dual = responses.Items.Cast<string>().ToList();
                responses.SelectedItem = "3";
                Find<Button>(dialog, "btnSave").PerformClick();
            });
            Assert.Equal(frmPointType_Response.SUCCESS, result);
            Assert.Equal(13, single.Count);
            Assert.Equal(new[] { "0", "1", "2", "3" }, dual);
            Assert.Equal(new[] { (int)PointType.FirePoint, 3, 1 }, new[] { type, response, style });
        }

        [Fact]
        public void PointTypeDialogLocksSingleOnlyTypesToSingleEOL()
        {
            int type = (int)PointType.Hour24, response = 0, style = 0;
            long result = PointDialog(ref type, ref response, ref style, dialog =>
            {
                Find<ComboBox>(dialog, "cmbPointType").SelectedValue = (int)PointType.keyswitchMaintained;
                Assert.False(Find<ComboBox>(dialog, "cmbCircuitStyle").Enabled);
                Assert.Equal(new[] { "1", "2" }, Find<ComboBox>(dialog, "cmbPointResponse").Items.Cast<string>());
                Find<Button>(dialog, "btnSave").PerformClick();
            });
            Assert.Equal(frmPointType_Response.SUCCESS, result);
            Assert.Equal(new[] { (int)PointType.keyswitchMaintained, 1, 0 }, new[] { type, response, style });
        }

        [Fact]
        public void PointTypeDialogCancelHandsBackTheValuesGiven()
        {
            int type = (int)PointType.Interior, response = 5, style = 0;
            long result = PointDialog(ref type, ref response, ref style, dialog =>
            {
                Find<ComboBox>(dialog, "cmbPointResponse").SelectedItem = "9";
                Find<Button>(dialog, "btnCancel").PerformClick();
            });
            Assert.Equal(frmPointType_Response.ERROR, result);
            Assert.Equal(new[] { (int)PointType.Interior, 5, 0 }, new[] { type, response, style });
        }
    }
}
