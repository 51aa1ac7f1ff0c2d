using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BRATEZA.GlobalSettings;
using Xunit;

namespace FirmwareUpdate.Tests
{
    public class AccountUpgradeTests
    {
        // A B3512 account (type 76) with its DAT image and related rows.
        private static string Account(string name, string dat)
        {
            string panel = Guid.NewGuid().ToString();
            Data.Sql("INSERT INTO Panel (GUID, paneltype, ConnectionType, ROMRevision, Name, PanelSource, PifDataFile, Template, AccountID) VALUES (@g, 76, 0, '2.01.000', @name, 0, '00000007.dat', '', '5678,,00000000,DB42,141E')",
                "@g", panel, "@name", name);
            Data.Sql("INSERT INTO DAT VALUES (@g, @d)", "@g", panel, "@d", dat);
            Data.Sql("INSERT INTO Areas VALUES (@g, 1, '5678')", "@g", panel);
            Data.Sql("INSERT INTO PanelNotes VALUES (@g, 2, 'Panel Note', 'Hall panel')", "@g", panel);
            Data.Sql("INSERT INTO Cellular VALUES (@g, 'A1000', '5551234', '10.0.0.2', 7700, 1)", "@g", panel);
            Data.Sql("INSERT INTO PanelCloud (AccountGUID, PanelID, RSCToken, IsRegistered, IsConnected) VALUES (@g, 'P-76', 'token', 'True', 'False')", "@g", panel);
            Data.Sql("INSERT INTO PanelInfo VALUES (@g, 'US1B', 'hall settings')", "@g", panel);
            return panel;
        }

        private static object Value(string sql, string guid) => Data.Sql(sql, "@g", guid).Rows[0][0];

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
            DataRow backup = Data.Sql("SELECT * FROM Panel WHERE Name = @name", "@name", name + "_back").Rows.Cast<DataRow>().Single();
            string copy = backup["GUID"].ToString();
            Assert.Equal(panel, backup["Template"]);
            Assert.Equal(76, backup["paneltype"]);
            Assert.Equal(dat, Value("SELECT Data FROM DAT WHERE GUID = @g", copy));
            Assert.Equal("5678", Value("SELECT AccountID FROM Areas WHERE PanelGUID = @g", copy));
            Assert.Equal("Hall panel", Value("SELECT Memo FROM PanelNotes WHERE PanelGUID = @g", copy));
            Assert.Equal("A1000", Value("SELECT MEID FROM Cellular WHERE PanelGUID = @g", copy));
            Assert.Equal("token", Value("SELECT RSCToken FROM PanelCloud WHERE AccountGUID = @g", copy));
            Assert.Equal("hall settings", Value("SELECT Data FROM PanelInfo WHERE GUID = @g", copy));

            // The account itself: the new type and its image converted (the account's over the type's PIF data).
            Assert.Equal(81, Value("SELECT paneltype FROM Panel WHERE GUID = @g", panel));
            string pif = File.ReadAllText(CGlobalSettings.GetTempDATFolder() + "B3512_V2.dat");
            Assert.Equal(dat + pif.Substring(dat.Length), Value("SELECT Data FROM DAT WHERE GUID = @g", panel));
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
