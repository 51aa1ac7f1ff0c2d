using System.Drawing;
using System.Windows.Forms;
using BRATEZA.Encryption;
using Microsoft.Win32;

namespace BRATEZA.GlobalSettings
{
    /// <summary>
    /// The program's settings: the values under HKEY_LOCAL_MACHINE\SOFTWARE\Ixdalin\RPS\Setup and
    /// the folders of the install folder (Setup\InstallPath) that hold the program's files.
    /// </summary>
    public static class CGlobalSettings
    {
        public const string SETUP_REGISTRY_KEY = @"SOFTWARE\Ixdalin\RPS\Setup";

        /// <summary>
        /// File names of the Access database (in the temp DAT folder) and of the audit database
        /// (in the Audit folder), which CUtility.CheckDBExists looks for.
        /// </summary>
        public static string DBName = "RPS.mdb";
        public static string AuditName = "RPSAudit.mdb";

        /// <summary>
        /// A Setup value as a string, or sDefault when the key or the value is missing.
        /// </summary>
        private static string GetSetupValue(string sName, string sDefault)
        {
            RegistryKey oSetup = Registry.LocalMachine.OpenSubKey(SETUP_REGISTRY_KEY, false);
            object oValue = oSetup == null ? null : oSetup.GetValue(sName);
            return oValue == null ? sDefault : oValue.ToString();
        }

        /// <summary>
        /// Folders come without a trailing separator. The SQL values are the Setup values that
        /// GetServerDBConnectString reads (SQLPassword still encrypted); any other member is the
        /// Setup value of its own name, e.g. DBType ("Access" or "ODBC") or Developer, "" when unset.
        /// </summary>
        public static string GetFolderValue(FolderType eFolder)
        {
            string sInstallPath = GetSetupValue("InstallPath", "");
            switch (eFolder)
            {
                case FolderType.InstallPath:
                case FolderType.RPSPath:
                case FolderType.GetRPSToolPath:
                    return sInstallPath;
                case FolderType.Database: return sInstallPath + "\\Database";
                case FolderType.Audit: return sInstallPath + "\\Audit";
                case FolderType.Resources: return sInstallPath + "\\Resources";
                // The help files; the firmware timer form looks its help file up as ERRORFOLDER.
                case FolderType.HELP:
                case FolderType.ERRORFOLDER:
                    return sInstallPath + "\\Help";
                case FolderType.PANELPREFAB: return sInstallPath + "\\PanelPrefab";
                case FolderType.SQLDatabaseName: return GetSetupValue("DatabaseName", "");
                case FolderType.SQLUserName: return GetSetupValue("UserName", "");
                case FolderType.SQLPassword: return GetSetupValue("PassWord", "");
                default: return GetSetupValue(eFolder.ToString(), "");
            }
        }

        public static string GetDataBaseFolder()
        {
            return GetFolderValue(FolderType.Database);
        }

        /// <summary>
        /// Ends in a separator: callers append a file name directly.
        /// </summary>
        public static string GetTempDATFolder()
        {
            return GetDataBaseFolder() + "\\";
        }

        public static string GetResourcesFolder()
        {
            return GetFolderValue(FolderType.Resources);
        }

        /// <summary>
        /// The folder whose Resources subfolder holds the file-based .resources files.
        /// </summary>
        public static string GetResxFolder()
        {
            return GetFolderValue(FolderType.InstallPath);
        }

        public static Icon GetProjectIcon()
        {
            return Icon.ExtractAssociatedIcon(Application.ExecutablePath);
        }

        /// <summary>
        /// The SQL Server connection string from the Setup values: ConnectionString is the server,
        /// SQLMode "0" or unset means integrated security, anything else a SQL login with UserName
        /// and the decrypted PassWord.
        /// </summary>
        public static string GetServerDBConnectString()
        {
            string sConnect = "Server=" + GetFolderValue(FolderType.ConnectionString) + ";Database=" + GetFolderValue(FolderType.SQLDatabaseName) + ";";
            if (GetSetupValue("SQLMode", "0") == "0")
            {
                return sConnect + "Integrated Security=True;";
            }
            return sConnect + "Uid=" + GetFolderValue(FolderType.SQLUserName) + ";Pwd=" + new CCrypt().DecryptString(GetFolderValue(FolderType.SQLPassword)) + ";";
        }
    }
}
