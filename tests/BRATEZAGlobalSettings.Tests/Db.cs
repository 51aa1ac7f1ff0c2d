using System.Data.SqlClient;
using BRATEZA.GlobalSettings;

namespace BRATEZA.Tests
{
    // Rows for the tests, written to the SQL Server stand-in that scripts/setup.d starts (also
    // compiled into BRATEZADatFileIntegration.Tests).
    internal static class Db
    {
        public static void Run(string sql, params object[] values)
        {
            using (var con = new SqlConnection(CGlobalSettings.GetServerDBConnectString()))
            using (var cmd = new SqlCommand(sql, con))
            {
                for (int i = 0; i < values.Length; i++) cmd.Parameters.AddWithValue("@p" + i, values[i]);
                con.Open();
                cmd.ExecuteNonQuery();
            }
        }
    }
}
