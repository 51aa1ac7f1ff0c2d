// Runs one SQL statement on the run's RPS database (the SQL Server stand-in), its values handed as
// the parameters @p0, @p1 ...: the setup scripts seed with it the rows a part's start reads, as
// reg.py seeds the registry. Built by scripts/setup.d/40-cellular.sh with Mono's mcs.
// Usage: mono sql.exe <connection string> <statement> [<value> ...]
using System.Data.SqlClient;

internal static class Sql
{
    private static void Main(string[] args)
    {
        using (SqlConnection connection = new SqlConnection(args[0]))
        using (SqlCommand command = new SqlCommand(args[1], connection))
        {
            for (int i = 2; i < args.Length; i++)
            {
                command.Parameters.AddWithValue("@p" + (i - 2), args[i]);
            }
            connection.Open();
            command.ExecuteNonQuery();
        }
    }
}
