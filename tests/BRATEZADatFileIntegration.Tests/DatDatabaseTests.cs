using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Text;
using BRATEZA.DatFileIntegration;
using BRATEZA.Tests;
using Xunit;

namespace BRATEZADatFileIntegration.Tests
{
    // The DAT jobs against the SQL Server stand-in that scripts/setup.d starts (Setup\ConnectionString).
    public class DatDatabaseTests
    {
        private static readonly Encoding Ansi = Encoding.GetEncoding(1252);

        [Fact]
        public void DatIsStoredUpdatedAndReadBackByteForByte()
        {
            var dat = new DatFileOperations();
            string id = Guid.NewGuid().ToString(), name = "db_" + Guid.NewGuid().ToString("N") + ".dat";
            byte[] image = Enumerable.Range(0, 256).Select(i => (byte)i).ToArray(), changed = image.Skip(128).Concat(image.Take(128)).ToArray();
            string source = Path.GetTempFileName();
            File.WriteAllBytes(source, image);

            dat.AddDATFileInDatabase(id, source);
            Assert.False(File.Exists(source));
            Assert.Equal(image, File.ReadAllBytes(dat.CreateTempDat(id.ToUpperInvariant(), name)));

            File.WriteAllBytes(dat.GetPath(name), changed);
            dat.UpdateDATFileInDatabase(id, name);
            dat.DeleteTempDatFile(name);
            Assert.Equal(changed, File.ReadAllBytes(dat.CreateTempDat(id, name)));
            dat.DeleteTempDatFile(name);
        }

        [Fact]
        public void DefaultDatIsChosenByPanelTypeAndNoneIsWrittenForAnUnknownType()
        {
            var dat = new DatFileOperations();
            int type = new Random().Next(100000, int.MaxValue - 1);
            string name = "def_" + Guid.NewGuid().ToString("N") + ".dat";
            Db.Run("INSERT INTO DefaultDat (PanelTypeID, Data) VALUES (@p0, @p1), (@p2, @p3)", type, "first\u00ff", type + 1, "second");

            Assert.Equal(Ansi.GetBytes("first\u00ff"), File.ReadAllBytes(dat.CreateTempDefDat(type, name)));
            Assert.Equal("second", File.ReadAllText(dat.CreateTempDefDat(type + 1, name)));
            dat.DeleteTempDatFile(name);
            Assert.False(File.Exists(dat.CreateTempDefDat(-type, name)));
        }

        [Fact]
        public void MissingTableReachesTheCallerAsSqlException()
        {
            var dat = new DatFileOperations();
            string name = "none_" + Guid.NewGuid().ToString("N") + ".dat";
            // The table's definition comes back from the schema script after the test.
            string root = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(root, "database", "schema.sql"))) root = Path.GetDirectoryName(root);
            string create = File.ReadLines(Path.Combine(root, "database", "schema.sql")).First(l => l.StartsWith("CREATE TABLE DefaultDat "));
            Db.Run("DROP TABLE DefaultDat");
            try
            {
                var error = Assert.Throws<SqlException>(() => dat.CreateTempDefDat(1, name));
                Assert.Equal(208, error.Number);
                Assert.False(File.Exists(dat.GetPath(name)));
            }
            finally
            {
                Db.Run(create);
            }
        }
    }
}
