using System;
using System.Data.SqlClient;
using BRATEZA.GlobalSettings;
using Xunit;

namespace BRATEZAGlobalSettings.Tests
{
    // Runs on the SQL Server stand-in that scripts/setup.d starts (Setup\ConnectionString).
    public class PanelLockTests
    {
        private static void Execute(string sql, string panel, object value)
        {
            using (var connection = new SqlConnection(CGlobalSettings.GetServerDBConnectString()))
            using (var command = new SqlCommand(sql, connection))
            {
                connection.Open();
                command.Parameters.AddWithValue("@panel", panel);
                command.Parameters.AddWithValue("@value", value);
                command.ExecuteNonQuery();
            }
        }

        [Fact]
        public void PanelIsLockedByAnotherOperatorOrByAnUnlockRow()
        {
            Assert.True(CUtility.CheckSQLSettings());
            string panel = CUtility.GetGUID(), me = CUtility.GetGUID();
            Assert.False(CUtility.IsPanelLocked(panel, me, "LockPanel"));
            Execute("insert into LockPanel (PanelGUID, OperatorGUID) values (@panel, @value)", panel, me);
            Assert.False(CUtility.IsPanelLocked(panel, me, "LockPanel"));
            Assert.True(CUtility.IsPanelLocked(panel, CUtility.GetGUID(), "LockPanel"));

            Assert.False(CUtility.IsPanelLocked(panel, me, "UnlockPanel"));
            Execute("insert into UnlockPanel (PanelGUID, Date) values (@panel, @value)", panel, DateTime.Now);
            Assert.True(CUtility.IsPanelLocked(panel, me, "UnlockPanel"));
        }

        [Fact]
        public void UnlockCountsAfterFourMinutes()
        {
            string recent = CUtility.GetGUID(), old = CUtility.GetGUID();
            Execute("insert into UnlockPanel (PanelGUID, Date) values (@panel, @value)", recent, DateTime.Now.AddMinutes(-3));
            Execute("insert into UnlockPanel (PanelGUID, Date) values (@panel, @value)", old, DateTime.Now.AddMinutes(-4));
            Assert.False(CUtility.IsUnlockFalse(recent));
            Assert.True(CUtility.IsUnlockFalse(old));
            Assert.ThrowsAny<Exception>(() => CUtility.IsUnlockFalse(CUtility.GetGUID()));
        }
    }
}
