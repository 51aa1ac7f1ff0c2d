using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Text;
using DalleLixInfo.DriverInterfaces.Exceptions;
using Rps.PanelInfoDriver.Interfaces;

namespace Rps.PanelInfoDriver.RpsModel
{
    /// <summary>
    /// The RPS database (SQL Server) as the driver reads it, through the connection string the host
    /// hands in. The tables are in database/schema.sql.
    /// </summary>
    public class RpsRepository : IRpsRepository
    {
        private const string SummarySelect =
            "SELECT p.GUID, p.ProductID, p.Name, pr.SupportsWyless, pr.SupportsCloud, p.is_remote_user_supported " +
            "FROM Panel p INNER JOIN Product pr ON pr.ProductID = p.ProductID WHERE p.ProductID IN ({0})";

        private readonly string _connectionString;

        public RpsRepository(string connectionString)
        {
            _connectionString = connectionString;
        }

        public string GetRpsVersion()
        {
            return Query("SELECT Version FROM RPSVersion", null, r => r.GetString(0)).FirstOrDefault();
        }

        public List<RpsProduct> GetProducts(List<int> productIds)
        {
            return Query("SELECT ProductID, SupportsWyless FROM Product WHERE ProductID IN (" + InList(productIds) + ")",
                c => AddList(c, productIds),
                r => new RpsProduct { ProductId = r.GetInt32(0), SupportsWyless = r.GetBoolean(1) });
        }

        public SecurityLevelSettings GetSecurityLevelSettings(int securityFunctionId)
        {
            return Query("SELECT MinLevel FROM SecurityLevelSettings WHERE FunctionID = @id",
                c => c.Parameters.AddWithValue("@id", securityFunctionId),
                r => new SecurityLevelSettings { MinLevel = r.GetInt32(0) }).FirstOrDefault() ?? new SecurityLevelSettings();
        }

        public bool ValidateOperator(string username, string password, int securityLevel)
        {
            return Query("SELECT COUNT(*) FROM Operator WHERE UserName = @user AND Password = @password AND SecurityLevel >= @level",
                c =>
                {
                    c.Parameters.AddWithValue("@user", username ?? string.Empty);
                    c.Parameters.AddWithValue("@password", password ?? string.Empty);
                    c.Parameters.AddWithValue("@level", securityLevel);
                },
                r => r.GetInt32(0)).Single() > 0;
        }

        public List<RpsPanelSummary> GetPanelSummaries(List<int> productIds)
        {
            return Query(string.Format(SummarySelect, InList(productIds)), c => AddList(c, productIds), ReadSummary);
        }

        public RpsPanelSummary GetPanelSummary(object panelId, List<int> productIds)
        {
            var summary = Query(string.Format(SummarySelect, InList(productIds)) + " AND p.GUID = @guid",
                c =>
                {
                    AddList(c, productIds);
                    c.Parameters.AddWithValue("@guid", panelId.ToString());
                },
                ReadSummary).FirstOrDefault();
            if (summary == null)
                throw new NotFoundException("No supported panel with id " + panelId);
            return summary;
        }

        public PanelInfo GetPanelInfo(object panelId)
        {
            var panel = Query("SELECT p.GUID, p.ProductID, p.PifStructureVersion, d.Data, p.IPAddress, p.Port, p.DataLockCode, " +
                              "p.ProxyIPAddress, p.ProxyPort, c.PanelID, c.RSCToken FROM Panel p " +
                              "LEFT JOIN DAT d ON d.GUID = p.GUID LEFT JOIN PanelCloud c ON c.AccountGUID = p.GUID WHERE p.GUID = @guid",
                c => c.Parameters.AddWithValue("@guid", panelId.ToString()),
                r => new PanelInfo
                {
                    Id = r[0].ToString(),
                    ProductId = r.GetInt32(1),
                    PifStructureVersion = Convert.ToByte(r[2]),
                    // The DAT image is kept as text in the system's ANSI code page (see 012 DatFileOperations).
                    DatAsBytes = r.IsDBNull(3) ? new byte[0] : Encoding.Default.GetBytes(r.GetString(3)),
                    IpAddress = r[4] as string,
                    Port = r.IsDBNull(5) ? 0 : r.GetInt32(5),
                    DataLockCode = r[6] as string,
                    ProxyIpAddress = r[7] as string,
                    ProxyPort = r.IsDBNull(8) ? 0 : r.GetInt32(8),
                    PanelCloudId = r[9] as string,
                    PanelCloudToken = r[10] as string
                }).FirstOrDefault();
            if (panel == null)
                throw new NotFoundException("No panel with id " + panelId);
            return panel;
        }

        public CloudWebServices GetCloudWebServices()
        {
            return Query("SELECT Url, Port FROM CloudWebServices", null,
                r => new CloudWebServices { Url = r[0] as string, Port = r.IsDBNull(1) ? (int?)null : r.GetInt32(1) }).FirstOrDefault();
        }

        public RpsDealer GetDealer()
        {
            var dealer = Query("SELECT Name, PhoneNumber, Logo FROM Dealer", null,
                r => new RpsDealer { Name = r[0] as string, PhoneNumber = r[1] as string, Logo = r[2] as byte[] }).FirstOrDefault();
            if (dealer == null)
                throw new NotFoundException("No dealer information");
            return dealer;
        }

        /// <summary>The database keeps one dealer: the saved one replaces any other.</summary>
        public void SaveDealer(RpsDealer dealer)
        {
            using (var connection = new SqlConnection(_connectionString))
            {
                connection.Open();
                new SqlCommand("DELETE FROM Dealer", connection).ExecuteNonQuery();
                var insert = new SqlCommand("INSERT INTO Dealer (Name, PhoneNumber, Logo) VALUES (@name, @phone, @logo)", connection);
                insert.Parameters.AddWithValue("@name", (object)dealer.Name ?? DBNull.Value);
                insert.Parameters.AddWithValue("@phone", (object)dealer.PhoneNumber ?? DBNull.Value);
                insert.Parameters.Add("@logo", SqlDbType.VarBinary, -1).Value = (object)dealer.Logo ?? DBNull.Value;
                insert.ExecuteNonQuery();
            }
        }

        private static RpsPanelSummary ReadSummary(IDataRecord r)
        {
            return new RpsPanelSummary
            {
                PanelId = r[0].ToString(),
                ProductId = r.GetInt32(1),
                PanelName = r[2] as string,
                SupportsWyless = r.GetBoolean(3),
                SupportsCloud = r.GetBoolean(4),
                SupportsRemoteUserAccessEnabling = !r.IsDBNull(5) && r.GetBoolean(5)
            };
        }

        private static string InList(List<int> ids)
        {
            return string.Join(", ", ids.Select((id, i) => "@id" + i));
        }

        private static void AddList(SqlCommand command, List<int> ids)
        {
            for (int i = 0; i < ids.Count; i++)
                command.Parameters.AddWithValue("@id" + i, ids[i]);
        }

        private List<T> Query<T>(string sql, Action<SqlCommand> parameters, Func<IDataRecord, T> read)
        {
            using (var connection = new SqlConnection(_connectionString))
            using (var command = new SqlCommand(sql, connection))
            {
                parameters?.Invoke(command);
                connection.Open();
                var rows = new List<T>();
                using (var reader = command.ExecuteReader())
                {
                    while (reader.Read())
                        rows.Add(read(reader));
                }
                return rows;
            }
        }
    }
}
