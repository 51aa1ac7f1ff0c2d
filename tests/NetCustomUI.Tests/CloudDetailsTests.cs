using System;
using System.Data.SqlClient;
using BRATEZA.Encryption;
using BRATEZA.GlobalSettings;
using Net_CustomUI;
using Xunit;

namespace NetCustomUI.Tests
{
    // An operator's cloud (web service ID 2) and proxy settings, and a panel's product id, from the
    // SQL Server stand-in that scripts/setup.d/05-sqlserver.sh starts with database/schema.sql. The
    // proxy row is the run's (scripts/setup.d/40-cellular.sh: no proxy, URL '', port 0, so the
    // caller's port stays); the cloud service row (ID 2) and the operators are the tests' own.
    public class CloudDetailsTests
    {
        private static readonly string Operator = Guid.NewGuid().ToString();

        private static void Sql(string text, params object[] values)
        {
            using (var connection = new SqlConnection(CGlobalSettings.GetServerDBConnectString()))
            using (var command = new SqlCommand(text, connection))
            {
                for (int i = 0; i < values.Length; i++)
                {
                    command.Parameters.AddWithValue("@p" + i, values[i]);
                }
                connection.Open();
                command.ExecuteNonQuery();
            }
        }

        static CloudDetailsTests()
        {
            var crypt = new CCrypt();
            Sql("DELETE FROM OPERATOR_WEBSERVICE WHERE ID = 2; INSERT INTO OPERATOR_WEBSERVICE (ID, URL) VALUES (2, @p0)", "http://cloud");
            Sql("INSERT INTO PROXY_CREDENTIALS (OperatorGUID, UseDefault, [User], Password, Domain) VALUES (@p0, 0, @p1, @p2, @p3)",
                Operator, "proxyuser", crypt.EncryptString("proxy-secret"), "LAB");
            Sql("INSERT INTO WEBSERVICEUSER_MASTER (OperatorGUID, ID, WSUserName, WSPassword, WSDealerdID) VALUES (@p0, 1, @p1, @p2, NULL), (@p0, 2, @p3, @p4, NULL)",
                Operator, "cellular-user", crypt.EncryptString("cellular-secret"), "dealer1", crypt.EncryptString("cloud-secret"));
        }

        private static string[] Details(string operatorGUID)
        {
            string dealer = "-", password = "-", url = "-", proxyURL = "-", port = "-", user = "-", proxyPassword = "-", domain = "-";
            bool useProxy = false, useDefault = true;
            new clsCBSDetails().GetCBSDetails(operatorGUID, ref dealer, ref password, ref url, ref proxyURL, ref port, ref useProxy,
                ref user, ref proxyPassword, ref useDefault, ref domain);
            return new[] { dealer, password, url, proxyURL, port, useProxy.ToString(), user, proxyPassword, useDefault.ToString(), domain };
        }

        [Fact]
        public void OperatorGetsTheCloudServiceAndProxySettingsWithPlainPasswords()
        {
            Assert.Equal(new[] { "dealer1", "cloud-secret", "http://cloud", "", "-", "False", "proxyuser", "proxy-secret", "False", "LAB" },
                Details(Operator));
        }

        [Fact]
        public void UnknownOperatorGetsOnlyTheSharedSettings()
        {
            Assert.Equal(new[] { "-", "-", "http://cloud", "", "-", "False", "-", "-", "True", "-" },
                Details(Guid.NewGuid().ToString()));
        }

        [Fact]
        public void PanelProductIdComesFromItsMappingAndIsEmptyForAnUnknownPanel()
        {
            string panel = Guid.NewGuid().ToString();
            Sql("INSERT INTO accountpanelmapping (AccountGUID, PanelProductID) VALUES (@p0, @p1)", panel, "B5512");
            var details = new clsCBSDetails();
            Assert.Equal("B5512", details.GetPanelProductID(panel));
            Assert.Equal("", details.GetPanelProductID(Guid.NewGuid().ToString()));
        }
    }
}
