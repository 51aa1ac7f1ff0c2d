using System;
using System.IO;
using System.Linq;
using System.Text;
using BRATEZA.DatFileIntegration;
using BRATEZA.GlobalSettings;
using Xunit;

namespace BRATEZADatFileIntegration.Tests
{
    // The install folder and the locale come from scripts/setup.d; the DAT file lives in the install folder.
    public class DatFileTests
    {
        private static readonly byte[] Image = Enumerable.Range(0, 256).Select(i => (byte)i).ToArray();

        [Fact]
        public void DatTextIsWrittenToTheInstallFolderByteForByteAndDeleted()
        {
            var dat = new DatFileOperations();
            string name = "test_" + Guid.NewGuid().ToString("N") + ".dat";
            string path = dat.GetPath(name);
            Assert.Equal(CGlobalSettings.GetFolderValue(FolderType.InstallPath) + "\\\\" + name, path);

            dat.WriteDatabaseIntoDat(Encoding.GetEncoding(1252).GetString(Image), null, name);
            Assert.Equal(Image, File.ReadAllBytes(path));
            dat.DeleteTempDatFile(name);
            Assert.False(File.Exists(path));
        }
    }
}
