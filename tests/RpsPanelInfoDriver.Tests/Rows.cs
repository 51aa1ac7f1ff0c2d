using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Ixdalin.Core.Enumerations;
using BRATEZA.GlobalSettings;
using BRATEZA.Tests;
using Xunit;

namespace RpsPanelInfoDriver.Tests
{
    [CollectionDefinition("RPS database")]
    public class RpsDatabase : ICollectionFixture<Products>
    {
    }

    // The products the tests' panels are of, made once for the collection.
    public class Products
    {
        public Products()
        {
            Db.Run("DELETE FROM Product");
            foreach (var product in new[] { ProductIds.D9412, ProductIds.D9412V4, ProductIds.D7412G, ProductIds.D9412A, ProductIds.B5512 })
            {
                Db.Run("INSERT INTO Product (ProductID, SupportsWyless, SupportsCloud) VALUES (@p0, @p1, @p2)",
                    (int)product, product != ProductIds.D7412G, product == ProductIds.D9412);
            }
        }
    }

    // Rows of the RPS database in the SQL Server stand-in that the test script starts.
    internal static class Rows
    {
        // The connection string the host hands to the driver and the builder.
        public static readonly string ConnectionString = CGlobalSettings.GetServerDBConnectString();

        // A panel with its DAT image (kept as text in the ANSI code page, as 012 stores it), its
        // network and cellular settings and its cloud IDs. Returns its GUID.
        public static string AddPanel(ProductIds product, byte pifVersion, byte[] dat, string name = "Main Street",
            string dataLock = "A1B2", string proxyIp = "127.0.0.1", string cloudToken = "token-1", bool remoteUsers = false)
        {
            string guid = Guid.NewGuid().ToString();
            Db.Run("INSERT INTO Panel (GUID, ProductID, Name, PifStructureVersion, IPAddress, Port, DataLockCode, ProxyIPAddress, ProxyPort, is_remote_user_supported) " +
                    "VALUES (@p0, @p1, @p2, @p3, '127.0.0.1', 7700, @p4, @p5, 7800, @p6)", guid, (int)product, name, pifVersion, Or(dataLock), Or(proxyIp), remoteUsers);
            Db.Run("INSERT INTO DAT (GUID, Data) VALUES (@p0, @p1)", guid, Encoding.Default.GetString(dat));
            Db.Run("INSERT INTO PanelCloud (AccountGUID, PanelID, RSCToken) VALUES (@p0, 'cloud-1', @p1)", guid, Or(cloudToken));
            return guid;
        }

        private static object Or(string value)
        {
            return (object)value ?? DBNull.Value;
        }

        // A format 2 (D9412) image: passcodes, users 0-4, areas 1-2, door 1 and output 1.
        public static byte[] Format2Image()
        {
            var dat = new byte[113850];
            PifDriverTests.Put(dat, 4823, "RPS1");
            PifDriverTests.Put(dat, 4847, "AUTO2");
            PifDriverTests.Put(dat, 4871, "APP3");
            PifDriverTests.PutUser(dat, 27708, 1, 0x11, 0x11);          // user 0: never eligible
            PifDriverTests.PutUser(dat, 27708 + 4 * 20, 1, 0x44, 0x4F);  // user 4
            PifDriverTests.PutUser(dat, 27708 + 2 * 20, 1, 0x22, 0x2F);  // user 2
            PifDriverTests.PutUser(dat, 27708 + 3 * 20, 0, 0x33, 0x3F);  // user 3: no authority
            PifDriverTests.Put(dat, 47983 + 2 * 32, "Bea");
            PifDriverTests.Put(dat, 47983 + 4 * 32, "Dan");
            PifDriverTests.Put(dat, 82, "Shop");
            PifDriverTests.Put(dat, 82 + 147, "Office");
            PifDriverTests.Put(dat, 103618, "Front door");
            PifDriverTests.Put(dat, 107730, "Siren");
            return dat;
        }
    }
}
