using System;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using BRATEZA.Tests;
using RPSCellular;
using Xunit;

namespace RPSCellular.Tests
{
    // A panel's cellular data, the operator's security levels and the panel history window, over
    // rows written to the SQL Server stand-in.
    public class DatabaseTests
    {
        private static void Cell(string panel, string meid, string phone, string ip, int port, bool vpn)
        {
            Db.Run("INSERT INTO Cellular (PanelGUID, MEID, PhoneNumber, IPAddress, Port, UseVPN) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", panel, meid, phone, ip, port, vpn);
        }

        [Fact]
        public void PanelCellularDataHasAPrimaryAndASecondaryConnection()
        {
            string panel = Guid.NewGuid().ToString();
            PanelCellularData data = new PanelCellularData();
            data.PanelGUID = panel;
            data.LoadPanelCellularData();
            Assert.Equal(7700, data.CellularPort);
            Assert.Equal("", data.MEID);
            Cell(panel, "89013106901111111111", "5551000001", "10.20.0.9", 7800, false);
            Cell(panel, "A1000000000001", "5551000002", "10.30.0.9", 7900, true);
            data.LoadPanelCellularData();
            Assert.Equal("89013106901111111111 5551000001 10.20.0.9 7800 False", string.Join(" ", data.MEID, data.PhoneNumber, data.CellularIPAddress, data.CellularPort, data.UseVPN));
            data.GetPanelCellularData(1);
            Assert.Equal("A1000000000001 5551000002 10.30.0.9 7900 True", string.Join(" ", data.MEID, data.PhoneNumber, data.CellularIPAddress, data.CellularPort, data.UseVPN));
            data.GetPanelCellularData(0);
            Assert.Equal("5551000001", data.PhoneNumber);
        }

        [Fact]
        public void SecurityLevelsOfThePanelsOperator()
        {
            string panel = Guid.NewGuid().ToString(), op = Guid.NewGuid().ToString();
            Db.Run("INSERT INTO Operator (OperatorGUID, SecurityLevel) VALUES (@p0, @p1)", op, 5);
            Db.Run("INSERT INTO LockPanel (PanelGUID, OperatorGUID) VALUES (@p0, @p1)", panel, op);
            string[] features = { ReadSecurityLevel.DiagBasic, ReadSecurityLevel.DiagAreaArming, ReadSecurityLevel.DiagAreaDisarming, ReadSecurityLevel.DiagDoor, ReadSecurityLevel.MaskUserPasscode };
            for (int i = 0; i < features.Length; i++)
            {
                Db.Run("INSERT INTO SecurityLevelSettings (SettingName, MinLevel) VALUES (@p0, @p1)", features[i], i + 1);
            }
            ReadSecurityLevel security = new ReadSecurityLevel();
            security.ReadLoggedUserSecurityLevel(panel);
            Assert.Equal(op, security.OperatorGUID);
            Assert.Equal(5, security.UserAuthorityLevel);
            Assert.Equal(new[] { 1, 2, 3, 4, 5 }, new[] { security.DiagnosticsBasic, security.DiagnosticsAreaArming, security.DiagnosticsAreaDisarming, security.DiagnosticsDoor, security.MaskLevel });
            Assert.Equal(5, security.GETLoggedUserAuthorityLevel(op));
            Assert.Equal(-1, security.GETLoggedUserAuthorityLevel(Guid.NewGuid().ToString()));
            ReadSecurityLevel other = new ReadSecurityLevel();
            other.GetLoogedOperatorGUID(Guid.NewGuid().ToString());
            Assert.Equal("", other.OperatorGUID);
        }

        [Fact]
        public void HistoryWindowListsThePanelsEvents()
        {
            string panel = Guid.NewGuid().ToString();
            Db.Run("INSERT INTO History (PanelGUID, PanelName, EventID, EventDate, EventTime, CreateDate, AccountNum, AreaNum, Details) VALUES (@p0, @p1, @p2, @p3, @p3, @p3, @p4, @p5, @p6), (@p0, @p1, @p7, @p8, @p8, @p8, @p4, @p5, @p9)",
                panel, "Warehouse", 1, new DateTime(2024, 3, 2, 9, 5, 0), "4321", "2", "Point 7", 2, new DateTime(2024, 3, 1, 18, 40, 0), "User 3");
            string[][] rows = null;
            Thread ui = new Thread(() =>
            {
                Form shown = null;
                System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 100 };
                timer.Tick += (s, e) =>
                {
                    shown = shown ?? Application.OpenForms.OfType<frmHistory>().FirstOrDefault();
                    DataGridView grid = shown == null ? null : (DataGridView)shown.Controls.Find("dgvPanelHistory", true)[0];
                    if (grid != null && grid.Rows.Count > 0)
                    {
                        timer.Stop();
                        rows = grid.Rows.Cast<DataGridViewRow>().Select(r => r.Cells.Cast<DataGridViewCell>().Select(c => Convert.ToString(c.Value)).ToArray()).ToArray();
                        ((Button)shown.Controls.Find("btnDone", true)[0]).PerformClick();
                    }
                };
                timer.Start();
                string guid = panel, name = "Warehouse";
                int type = 7;
                new clsHistory().ShowHistory(ref guid, ref type, ref name);
            });
            ui.SetApartmentState(ApartmentState.STA);
            ui.Start();
            Assert.True(ui.Join(30000));
            // Panel type 7 sorts by event date.
            Assert.Equal(new[] { "Warehouse", "3/1/2024 6:40 PM", "4321", "2", "Closing", "User 3" }, rows[0]);
            Assert.Equal(new[] { "Warehouse", "3/2/2024 9:05 AM", "4321", "2", "Alarm", "Point 7" }, rows[1]);
        }
    }
}
