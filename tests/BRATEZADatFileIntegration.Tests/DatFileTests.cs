using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Text;
using BRATEZA.DatFileIntegration;
using BRATEZA.GlobalSettings;
using Xunit;

namespace BRATEZADatFileIntegration.Tests
{
    // The install folder, the locale and the SQL Server stand-in come from scripts/setup.d; the DAT
    // files live in the install folder.
    public class DatFileTests
    {
        private static readonly byte[] Image = Enumerable.Range(0, 256).Select(i => (byte)i).Concat(Encoding.ASCII.GetBytes("\r\n\n\r")).ToArray();
        private readonly DatFileOperations dat = new DatFileOperations();
        private readonly string name = "test_" + Guid.NewGuid().ToString("N") + ".dat";

        [Fact]
        public void PanelDatGoesIntoTheDatabaseAndBackByteForByte()
        {
            string panel = CUtility.GetGUID(), path = dat.GetPath(name);
            Assert.Equal(CGlobalSettings.GetFolderValue(FolderType.InstallPath) + "\\\\" + name, path);
            File.WriteAllBytes(path, Image);
            dat.AddDATFileInDatabase(panel, path);
            Assert.False(File.Exists(path));

            Assert.Equal(path, dat.CreateTempDat(panel, name));
            Assert.Equal(Image, File.ReadAllBytes(path));

            byte[] changed = Image.Reverse().ToArray();
            File.WriteAllBytes(path, changed);
            dat.UpdateDATFileInDatabase(panel, name);
            dat.DeleteTempDatFile(name);
            Assert.False(File.Exists(path));
            dat.CreateTempDat(panel, name);
            Assert.Equal(changed, File.ReadAllBytes(path));
            dat.DeleteTempDatFile(name);

            Assert.Equal(path, dat.CreateTempDat(CUtility.GetGUID(), name));
            Assert.False(File.Exists(path));
        }

        [Fact]
        public void DefaultDatOfAPanelTypeIsWrittenByteForByte()
        {
            using (var connection = new SqlConnection(CGlobalSettings.GetServerDBConnectString()))
            using (var command = new SqlCommand("insert into DefaultDat (PanelTypeID, Data) values (@type, @data)", connection))
            {
                connection.Open();
                command.Parameters.AddWithValue("@type", 4711);
                command.Parameters.AddWithValue("@data", Encoding.GetEncoding(1252).GetString(Image));
                command.ExecuteNonQuery();
            }
            string path = dat.CreateTempDefDat(4711, name);
            Assert.Equal(Image, File.ReadAllBytes(path));
            dat.DeleteTempDatFile(name);
        }
    }
}
