using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BRATEZA.GlobalSettings;
using BRATEZA.Tests;
using Xunit;

namespace FirmwareUpdate.Tests
{
    public class AccountUpgradeTests
    {
        // A B3512 account (type 76) with its DAT image and related rows.
        private static string Account(string name, string dat)
        {
            string panel = Guid.NewGuid().ToString();
            Db.Run("INSERT INTO Panel (GUID, paneltype, ConnectionType, ROMRevision, Name, PanelSource, PifDataFile, Template, AccountID) VALUES (@p0, 76, 0, '2.01.000', @p1, 0, '00000007.dat', '', '5678,,00000000,DB42,141E')",
                panel, name);
            Db.Run("INSERT INTO DAT (GUID, Data) VALUES (@p0, @p1)", panel, dat);
            Db.Run("INSERT INTO Areas (PanelGUID, AreaNumber, AccountID) VALUES (@p0, 1, '5678')", panel);
            Db.Run("INSERT INTO PanelNotes (PanelGUID, NoteTypeID, NoteHeader, Memo) VALUES (@p0, 2, 'Panel Note', 'Hall panel')", panel);
            Db.Run("INSERT INTO Cellular (PanelGUID, MEID, PhoneNumber, IPAddress, Port, UseVPN) VALUES (@p0, 'A1000', '5551234', '10.0.0.2', 7700, 1)", panel);
            Db.Run("INSERT INTO PanelCloud (AccountGUID, PanelID, RSCToken, IsRegistered, IsConnected) VALUES (@p0, 'P-76', 'token', 'True', 'False')", panel);
            Db.Run("INSERT INTO PanelInfo (GUID, Family, Data) VALUES (@p0, 'US1B', 'hall settings')", panel);
            return panel;
        }

        private static object Value(string sql, string guid) => Data.Query(sql, guid).Rows[0][0];

        [Fact]
        public void AV3FileConvertsTheAccountAfterBackingItUp()
        {
            string name = "Hall" + Guid.NewGuid().ToString("N").Substring(0, 6), dat = "Hall B3512 account programming";
            string panel = Account(name, dat);
            string file = Data.Firmware(24, "3.02.000", "US1B");
            Wizard.Run(panel, new[] { "PanelType=76" }, w =>
            {
                w.Choose(file);
                Wizard.Answer(DialogResult.Yes);
                w.Next(() => w.Page is AutomaticReconnect, "auto reconnect choice");
                Assert.False(((AutomaticReconnect)w.Page).cbAcknowledge.Enabled);
                w.Next(() => w.Page is Disclaimer, "disclaimer");
                w.Transfer();
                Wizard.Until(() => w.Logged("account reloaded after the automatic upgrade: True"), "account upgrade");
            });

            // The backup: a second account of the old type with the old image and the related rows.
            DataRow backup = Data.Query("SELECT * FROM Panel WHERE Name = @p0", name + "_back").Rows.Cast<DataRow>().Single();
            string copy = backup["GUID"].ToString();
            Assert.Equal(panel, backup["Template"]);
            Assert.Equal(76, backup["paneltype"]);
            Assert.Equal(dat, Value("SELECT Data FROM DAT WHERE GUID = @p0", copy));
            Assert.Equal("5678", Value("SELECT AccountID FROM Areas WHERE PanelGUID = @p0", copy));
            Assert.Equal("Hall panel", Value("SELECT Memo FROM PanelNotes WHERE PanelGUID = @p0", copy));
            Assert.Equal("A1000", Value("SELECT MEID FROM Cellular WHERE PanelGUID = @p0", copy));
            Assert.Equal("token", Value("SELECT RSCToken FROM PanelCloud WHERE AccountGUID = @p0", copy));
            Assert.Equal("hall settings", Value("SELECT Data FROM PanelInfo WHERE GUID = @p0", copy));

            // The account itself: the new type and its image converted (the account's over the type's PIF data).
            Assert.Equal(81, Value("SELECT paneltype FROM Panel WHERE GUID = @p0", panel));
            string pif = File.ReadAllText(CGlobalSettings.GetTempDATFolder() + "B3512_V2.dat");
            Assert.Equal(dat + pif.Substring(dat.Length), Value("SELECT Data FROM DAT WHERE GUID = @p0", panel));
        }

        [Fact]
        public void DecliningTheConversionClosesTheWizard()
        {
            string file = Data.Firmware(24, "3.03.000", "US1B");
            Wizard.Run(Guid.NewGuid().ToString(), new[] { "PanelType=76" }, w =>
            {
                w.Choose(file);
                Wizard.Answer(DialogResult.No);
                w.Next(() => w.Logged("operation cancelled"), "cancel");
                Wizard.Until(() => !w.Form.Visible, "closed");
            });
        }
    }
}
