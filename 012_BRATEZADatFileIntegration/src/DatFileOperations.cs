/*
 * Moves text between .dat files in an install folder and the Data column of SQL Server tables,
 * with the folder and database settings read from a read-only setup key under HKEY_LOCAL_MACHINE.
 * CreateTempDat and CreateTempDefDat fetch a stored value and hand it to WriteDatabaseIntoDat,
 * which writes it to the path GetPath builds. UpdateDATFileInDatabase reads that same path back
 * into the DAT row. DeleteTempDatFile removes the file afterwards. Every database method opens its
 * own connection from GetServerDBConnectString, and reads and writes both use Encoding.Default so
 * the text keeps the same encoding in both directions.
 */
using System;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using BRATEZA.Encryption;
using Microsoft.Win32;

namespace BRATEZA.DatFileIntegration
{
    public class DatFileOperations
    {

        #region "Variable Declaration"

        public const string DB_STRING = "'\r\n\x0003crushICE\x0002'";

        #endregion

        #region "Public Functions"

        /// <summary>
        /// Overwrites any existing file at GetPath(sDatFileName), because the append argument is
        /// false, so the file holds only the latest data.
        /// </summary>
        public void WriteDatabaseIntoDat(string data, string sSQLConnection, string sDatFileName)
        {
            try
            {
                string sPath = null;
                sPath = GetPath(sDatFileName);

                TextWriter writer = null;
                writer = new StreamWriter(sPath, false, System.Text.Encoding.Default);
                writer.Write(data);
                writer.Close();
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        /// <summary>
        /// Opens sDatFileName exactly as given, not through GetPath, so a bare name resolves
        /// against the process working directory. It then inserts the contents as a new DAT row
        /// keyed by id.
        /// </summary>
        public void AddDATFileInDatabase(string id, string sDatFileName)
        {
            SqlConnection con = null;
            SqlCommand cmd = null;
            try
            {
                TextReader reader = null;
                reader = new StreamReader(sDatFileName, System.Text.Encoding.Default);
                string buffer = reader.ReadToEnd();
                reader.Close();
                // Create connection
                string sSQLConnection = null;
                sSQLConnection = GetServerDBConnectString();
                con = new SqlConnection(sSQLConnection);
                con.Open();
                //Create query    
                cmd = new SqlCommand("Insert Into DAT (GUID,Data)VALUES(@id, @Data)", con);
                cmd.Parameters.AddWithValue("@id", id);
                cmd.Parameters.AddWithValue("@Data", buffer);
                //Execute Insert Into    
                cmd.ExecuteNonQuery();
                //Close all connection
                cmd.Dispose();
                con.Close();
                // Reached only after the insert succeeds and the connection is closed, so the file
                // is removed only once its content is stored.
                if (File.Exists(sDatFileName))
                {
                    File.Delete(sDatFileName);
                }
            }
            catch (Exception ex)
            {
                if (con != null)
                {
                    con.Close();
                }
                if (cmd != null)
                {
                    cmd.Dispose();
                }
                // The file stays on failure, so its content is not lost.
                throw ex;
            }
        }

        /// <summary>
        /// Returns without touching the database when no file exists at the install path. If no row
        /// has a GUID equal to id, the update affects zero rows and raises no error.
        /// </summary>
        public void UpdateDATFileInDatabase(string id, string sDatFileName)
        {
            SqlConnection con = null;
            SqlCommand cmd = null;
            try
            {
                TextReader reader = null;
                string file = string.Empty;
                file = GetPath(sDatFileName);
                if (File.Exists(file) == false)
                    return;
                reader = new StreamReader(file, System.Text.Encoding.Default);
                string buffer = reader.ReadToEnd();
                reader.Close();

                // Create connection
                string sSQLConnection = null;
                sSQLConnection = GetServerDBConnectString();
                con = new SqlConnection(sSQLConnection);
                con.Open();
                //Create query    
                cmd = new SqlCommand("update DAT set [Data]=@Buffer where [GUID]=@id", con);
                cmd.Parameters.AddWithValue("@id", id);
                cmd.Parameters.AddWithValue("@Buffer", buffer);
                //Execute update    
                cmd.ExecuteNonQuery();
                //Close all connection
                cmd.Dispose();
                con.Close();
            }
            catch (Exception ex)
            {
                if (cmd != null)
                {
                    cmd.Dispose();
                }
                if (con != null)
                {
                    con.Close();
                }

                throw ex;
            }
        }

        /// <summary>
        /// If the setup key or its InstallPath value is absent, OpenSubKey or GetValue returns null
        /// and the ToString call throws. The verbatim @"\\" adds two backslashes, so InstallPath
        /// "C:\App" with "x.dat" gives "C:\App\\x.dat".
        /// </summary>
        public string GetPath(string sDatFileName)
        {
            RegistryKey IxdalinKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Ixdalin\\RPS\\Setup\\", false);
            String strDirectory = IxdalinKey.GetValue("InstallPath").ToString() + @"\\" + sDatFileName;
            return strDirectory;
        }
        /// <summary>
        /// Returns the install-folder path even when no row matches, in which case no file is
        /// written and any older file at that path stays as it was. A null guid is sent as DBNull,
        /// which matches no row under "=".
        /// </summary>
        public string CreateTempDat(string guid, string sDatFileName)
        {
            string filename = null;
            SqlConnection con = null;
            SqlCommand cmd = null;
            try
            {
                string sSQLConnection = null;
                SqlDataReader rdr = null;
                sSQLConnection = GetServerDBConnectString();
                con = new SqlConnection(sSQLConnection);
                con.Open();
                cmd = new SqlCommand("Select Data from DAT where GUID = @guid", con);
                cmd.Parameters.AddWithValue("@guid", (object)guid ?? DBNull.Value);
                rdr = cmd.ExecuteReader();
                if (rdr.HasRows)
                {
                    string sBuffer = null;
                    // Only the first matching row is read. Any further rows with the same GUID are
                    // ignored.
                    if (rdr.Read())
                    {
                        // A NULL Data value comes back as DBNull, whose ToString is an empty
                        // string, so an empty file is written.
                        sBuffer = rdr[0].ToString();
                        WriteDatabaseIntoDat(sBuffer, sSQLConnection, sDatFileName);
                        con.Close();
                        cmd.Dispose();
                    }
                }
                rdr.Close();
                con.Close();
                cmd.Dispose();
                filename = GetPath(sDatFileName);
            }
            catch (Exception ex)
            {
                if (con != null)
                {
                    con.Close();
                }
                if (cmd != null)
                {
                    cmd.Dispose();
                }
                throw ex;
            }
            return filename;
        }
        /// <summary>
        /// Works like CreateTempDat, but reads from DefaultDat by panel type id, so the caller gets
        /// the default content for that panel type.
        /// </summary>
        public string CreateTempDefDat(int paneltypeid, string sDatFileName)
        {
            string filename = null;
            SqlConnection con = null;
            SqlCommand cmd = null;
            try
            {
                string sSQLConnection = null;
                SqlDataReader rdr = null;
                sSQLConnection = GetServerDBConnectString();
                con = new SqlConnection(sSQLConnection);
                con.Open();
                cmd = new SqlCommand("Select Data from DefaultDat where PanelTypeID = @paneltypeid", con);
                cmd.Parameters.AddWithValue("@paneltypeid", paneltypeid);
                rdr = cmd.ExecuteReader();
                if (rdr.HasRows)
                {
                    string sBuffer = null;
                    if (rdr.Read())
                    {
                        sBuffer = rdr[0].ToString();
                        WriteDatabaseIntoDat(sBuffer, sSQLConnection, sDatFileName);
                        con.Close();
                        cmd.Dispose();
                    }
                }
                rdr.Close();
                con.Close();
                cmd.Dispose();
                filename = GetPath(sDatFileName);
            }
            catch (Exception ex)
            {
                if (con != null)
                {
                    con.Close();
                }
                if (cmd != null)
                {
                    cmd.Dispose();
                }
                throw ex;
            }
            return filename;
        }
        /// <summary>
        /// Does nothing when the file is already gone, so calling it twice is not an error.
        /// </summary>
        public void DeleteTempDatFile(string sDatFileName)
        {
            try
            {
                // deletes the temporary .dat file in the install folder
                string filename = string.Empty;
                filename = GetPath(sDatFileName);
                if (File.Exists(filename))
                {
                    File.Delete(filename);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// Builds a SQL Server connection string from the setup key. UserName, PassWord,
        /// ConnectionString and DatabaseName must all exist even in integrated mode, or ToString
        /// throws. The ConnectionString value is used only as the server name.
        /// </summary>
        public static string GetServerDBConnectString()
        {
            try
            {
                RegistryKey IxdalinRPSSetup = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Ixdalin\\RPS\\Setup\\", false);
                string sPwd = null;
                string sDataSource = null;
                string sCatalog = null;
                string sUserName = null;
                string sConnect = null;

                sPwd = IxdalinRPSSetup.GetValue("PassWord").ToString();
                sDataSource = IxdalinRPSSetup.GetValue("ConnectionString").ToString();
                sCatalog = IxdalinRPSSetup.GetValue("DatabaseName").ToString();
                sUserName = IxdalinRPSSetup.GetValue("UserName").ToString();
                IxdalinRPSSetup = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Ixdalin\\RPS\\Setup\\", false);
                // A missing SQLMode value defaults to "0". For example, server "srv" and database
                // "db" give "Server=srv;Database=db;Integrated Security=True;", which connects
                // with the process's Windows account.
                if (IxdalinRPSSetup.GetValue("SQLMode", "0").ToString() == "0")
                {
                    sConnect = "Server=" + sDataSource.ToString() + ";Database=" + sCatalog.ToString() + ";Integrated Security=True;";
                }
                else
                {
                    // In any SQLMode other than "0", the stored PassWord is decrypted with CCrypt
                    // and placed after Pwd= together with the UserName after Uid=.
                    CCrypt cCrypt = new CCrypt();
                    string sDecrypt = null;
                    sDecrypt = cCrypt.DecryptString(sPwd);
                    sConnect = "Server=" + sDataSource.ToString() + ";Database=" + sCatalog.ToString() + ";Uid=" + sUserName + ";Pwd=" + sDecrypt + ";";
                }
                return sConnect;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        #endregion
    }
}
