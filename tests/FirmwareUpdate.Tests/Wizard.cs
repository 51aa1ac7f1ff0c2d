using System;
using System.Collections.Concurrent;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using BRATEZA.Encryption;
using BRATEZA.GlobalSettings;
using BRATEZA.Tests;
using FirmwareManagerTypeLib;
using FirmwareUpdate;
using Xunit;

// Windows Forms under Mono serves one UI thread at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace FirmwareUpdate.Tests
{
    // The database rows the tests make: B3512 panels (type 76, firmware group 24) with a B426 module
    // group under it. The panel types and the install folder come from scripts/setup.d.
    internal static class Data
    {
        public const int ModuleGroup = 124;

        static Data()
        {
            Db.Run("INSERT INTO PanelGroup SELECT 24, 'B3512', 'PNL', NULL WHERE NOT EXISTS (SELECT 1 FROM PanelGroup WHERE GroupId = 24)");
            Db.Run("INSERT INTO PanelGroup SELECT @p0, 'B426', 'MOD', 24 WHERE NOT EXISTS (SELECT 1 FROM PanelGroup WHERE GroupId = @p0)", ModuleGroup);
        }

        // Rows go in through Db.Run; this reads them back.
        public static DataTable Query(string sql, params object[] values)
        {
            using (var connection = new SqlConnection(CGlobalSettings.GetServerDBConnectString()))
            using (var command = new SqlCommand(sql, connection))
            {
                for (int i = 0; i < values.Length; i++)
                    command.Parameters.AddWithValue("@p" + i, values[i]);
                connection.Open();
                var table = new DataTable();
                using (var reader = command.ExecuteReader())
                    table.Load(reader);
                return table;
            }
        }

        // A firmware file: the header tags, then after <ComponentEnd,APPL> and its '*' the image at offset 4.
        public static string Firmware(int group, string version, string subType)
        {
            string guid = Guid.NewGuid().ToString();
            string image = new string(Enumerable.Range(0, 1004).Select(i => (char)(33 + i % 90)).ToArray());
            string record = $"<SubType,{subType}><HWMin,1><HWMax,9><ImageOffsetFirst,4><ImageLength,1000><ComponentEnd,APPL>header*{image}";
            Db.Run("INSERT INTO Firmware (GUID, FileName, Version, Description, GroupId, data) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                guid, subType + "_" + version + ".kfw", version, subType, group, new CCrypt().EncryptString(record));
            return guid;
        }
    }

    // The wizard as the main application opens it (CFirmwareUpdate.ShowWizard with its panel link),
    // run on a UI thread of its own and driven by its buttons.
    internal sealed class Wizard
    {
        public CommUtility Panel;
        public FirmwareWizard Form;

        // One UI thread for every test: Mono's WindowsFormsSynchronizationContext (BackgroundWorker's
        // completion) posts to the thread that first made one.
        private static readonly BlockingCollection<Action> Work = new BlockingCollection<Action>();

        static Wizard()
        {
            var thread = new Thread(() =>
            {
                foreach (Action action in Work.GetConsumingEnumerable())
                    action();
            });
            thread.SetApartmentState(ApartmentState.STA);
            thread.IsBackground = true;
            thread.Start();
        }

        public static void Run(string panelGuid, string[] panelState, Action<Wizard> test)
        {
            Exception failure = null;
            Wizard wizard = null;
            var done = new ManualResetEventSlim();
            Work.Add(() =>
            {
                try
                {
                    wizard = new Wizard { Panel = new CommUtility(panelState) };
                    var host = new CFirmwareUpdate();
                    host.SetAutoConnectSupport(true);
                    host.SetPanelGUID(panelGuid);
                    host.SetConnectionType(0);
                    host.ShowWizard(wizard.Panel);
                    wizard.Form = Application.OpenForms.OfType<FirmwareWizard>().Single();
                    test(wizard);
                }
                catch (Exception e)
                {
                    failure = new Exception($"stage {wizard?.Stage}, panel link: {string.Join(" | ", wizard?.Panel.Log)}", e);
                }
                finally
                {
                    foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                        form.Dispose();
                    done.Set();
                }
            });
            if (!done.Wait(TimeSpan.FromSeconds(90)))
                failure = new TimeoutException($"stuck at stage {wizard?.Stage}, panel link: {string.Join(" | ", wizard?.Panel.Log)}");
            if (failure != null)
                throw failure;
        }

        public static T Field<T>(object owner, string name) =>
            (T)owner.GetType().GetField(name, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);

        public int Stage => Field<int>(Form, "m_iCurrStage");
        public Control Page => Field<Panel>(Form, "pnlContent").Controls[0];
        public Button Retest => Field<Button>(Form, "btnRetest");
        public string Details => ((MsgBoard)Page).lblDetails.Text;

        public bool Logged(string line)
        {
            lock (Panel.Log)
                return Panel.Log.Any(l => l.StartsWith(line));
        }

        public static void Until(Func<bool> done, string what)
        {
            DateTime end = DateTime.Now.AddSeconds(30);
            while (!done())
            {
                if (DateTime.Now > end)
                    throw new TimeoutException(what);
                Application.DoEvents();
                Thread.Sleep(10);
            }
        }

        public void Next(Func<bool> done, string what)
        {
            Form.btnNext.PerformClick();
            Until(done, what);
        }

        // Welcome, PC power (a PC on battery shows a warning first), then the panel's checks up to the file list.
        public void ToFileSelection()
        {
            Next(() => Stage != -2, "PC power");
            if (Stage == -1)
                Form.btnNext.PerformClick();
            Until(() => Stage == 11, "file selection");
        }

        // Goes to the file list and picks the file.
        public void Choose(string firmwareGuid)
        {
            ToFileSelection();
            var grid = ((FileSelectionBox)Page).dgFirmwareFiles;
            var view = (DataView)grid.DataSource;
            grid.BindingContext[grid.DataSource, grid.DataMember].Position =
                Enumerable.Range(0, view.Count).Single(i => (string)view[i]["GUID"] == firmwareGuid);
        }

        // Acknowledges the disclaimer and sends the file; waits for the end of the transfer's checks.
        public void Transfer()
        {
            Until(() => Page is Disclaimer, "disclaimer");
            ((Disclaimer)Page).cbAcknowledge.Checked = true;
            Next(() => Logged("CRC"), "CRC");
        }

        // Answers the next message box with the button of the given result.
        public static void Answer(DialogResult result)
        {
            var timer = new System.Windows.Forms.Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                // The buttons of Mono's message box carry their text only.
                Button button = Application.OpenForms.Cast<Form>().SelectMany(f => f.Controls.OfType<Button>()).FirstOrDefault(b => b.Text.Replace("&", "") == result.ToString());
                if (button != null)
                {
                    timer.Dispose();
                    button.PerformClick();
                }
            };
            timer.Start();
        }
    }
}
