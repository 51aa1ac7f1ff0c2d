/*
 * Reads web-service and proxy settings for one operator from the server database, and fetches a
 * panel's product ID. GetCBSDetails opens a shared connection through OpenServerConnection. It
 * then runs four stored procedures over that connection in turn and copies any non-null columns
 * into the caller's ref arguments. Its finally block closes the connection. The connection,
 * command and adapter fields are shared by these calls and rebuilt on each open, so overlapping
 * calls on one instance would work on the same objects. GetPanelProductID is separate: it uses its
 * own local connection and returns null on failure.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.Sql;
using System.IO;
using BRATEZA.GlobalSettings;
using BRATEZA.Encryption;
using System.Windows;



namespace Net_CustomUI
{
    public class clsCBSDetails
    {

        #region CBS File Settings

        //File Settings
        private string DATE_FORMATTER = "dd'/'MMM'/'yyyy HH':'mm':'ss";
        /// <summary>
        /// Number of seconds each command may run before it times out. It is applied to every
        /// command that GetCBSDetails builds.
        /// </summary>
        private int DBCommandTimeout = 120;

        #endregion

        #region declarations

        /// <summary>
        /// Replaced by a new connection on each OpenServerConnection call and closed through
        /// CloseConnection.
        /// </summary>
        private SqlConnection m_oSQLServerConnection;
        private SqlCommand m_oSQLServerCommand;
        private SqlDataAdapter m_oSQLServerDataAdapter;

        #endregion

        #region private Functions


        /// <summary>
        /// Each call sets the same value, so calling it again changes nothing further.
        /// </summary>
        private void SETDateFormatter()
        {
            DATE_FORMATTER = "MM'/'dd'/'yyyy HH':'mm':'ss";
        }

        /// <summary>
        /// This will create connection to server db
        /// </summary>
        /// <returns></returns>
        private void OpenServerConnection()
        {
            try
            {
                // The connection string comes from global settings. If Open fails, the field still
                // holds an unopened connection, and CloseConnection skips it because its state is
                // not Open.
                m_oSQLServerConnection = new SqlConnection(CGlobalSettings.GetServerDBConnectString());
                m_oSQLServerDataAdapter = new SqlDataAdapter();
                m_oSQLServerCommand = new SqlCommand();
                m_oSQLServerCommand.CommandTimeout = DBCommandTimeout;
                m_oSQLServerConnection.Open();

                // Runs only after Open succeeds, so a failed open leaves the day-first pattern in
                // place.
                SETDateFormatter();

                // The command is bound only when the open succeeded. GetCBSDetails later builds
                // its own commands on the connection field.
                if (m_oSQLServerConnection.State == ConnectionState.Open)
                {
                    m_oSQLServerCommand.Connection = m_oSQLServerConnection;

                }

            }
            catch (Exception)
            {
                // Rethrows the exception unchanged, so the caller sees the original exception and
                // its stack.
                throw;
            }
        }

        /// <summary>
        /// Does nothing while the connection field is null, as when OpenServerConnection could not
        /// make the connection.
        /// </summary>
        public void CloseConnection()
        {
            // Only a connection that is currently open is closed.
            if (m_oSQLServerConnection != null && m_oSQLServerConnection.State == ConnectionState.Open)
            {
                m_oSQLServerConnection.Close();
            }
        }

        #endregion

        #region All Private Function

        /// <summary>
        /// This will get CBS details from DB
        /// </summary>
        public void GetCBSDetails(string operatorGUID, ref string dealerID, ref string wspassword, ref string wsURL, ref string proxyURL, ref string proxyport, ref bool useProxy, ref string proxyUser, ref string proxyPassword, ref bool useDefault, ref string proxydomain)
        {
            // The ref arguments act as defaults. Each one is overwritten only when its row and
            // column exist and are not DBNull, so a missing row or an empty column leaves the
            // caller's value untouched.
            try
            {
                CCrypt myEncrypt = new CCrypt();


                // Must run before the commands below, because they are created on the shared
                // connection field that this call sets.
                OpenServerConnection();
                DataSet proxyresultset = new DataSet("DataSet");
                m_oSQLServerCommand = new SqlCommand("NET_GetProxy", m_oSQLServerConnection);
                m_oSQLServerCommand.CommandTimeout = DBCommandTimeout;
                m_oSQLServerCommand.CommandType = CommandType.StoredProcedure;



                m_oSQLServerDataAdapter = new SqlDataAdapter(m_oSQLServerCommand);
                m_oSQLServerDataAdapter.Fill(proxyresultset);
                // Only the first row of the proxy result is read. Any further rows are ignored.
                DataTable proxydt = proxyresultset.Tables[0];
                DataRow proxydr;
                if (proxydt != null && proxydt.Rows.Count > 0)
                {
                    proxydr = null;
                    proxydr = proxydt.Rows[0];

                    if (proxydr != null)
                    {
                        if (proxydr["UseProxy"] != DBNull.Value)
                        {
                            useProxy = Convert.ToBoolean(proxydr["UseProxy"]);
                        }
                        if (proxydr["URL"] != DBNull.Value)
                        {
                            proxyURL = proxydr["URL"].ToString();
                        }
                        // The port is parsed only to reject zero or negative values, so a stored
                        // "0" keeps the caller's port. A non-numeric value throws FormatException,
                        // which reaches the caller after the finally block closes the connection.
                        if (proxydr["Port"] != DBNull.Value && Convert.ToInt32(proxydr["Port"].ToString()) > 0)
                        {
                            proxyport = proxydr["Port"].ToString();
                        }
                    }
                }

                DataSet credentialsresultset = new DataSet("DataSet");
                m_oSQLServerCommand = new SqlCommand("NET_GetOperatorProxyCredentials", m_oSQLServerConnection);
                m_oSQLServerCommand.CommandTimeout = DBCommandTimeout;
                m_oSQLServerCommand.CommandType = CommandType.StoredProcedure;

                // The operator GUID is sent as an NVarChar parameter of at most 250 characters.
                SqlParameter oParam = m_oSQLServerCommand.Parameters.Add("@OperatorGUID", SqlDbType.NVarChar, 250);
                oParam.Value = operatorGUID;
                m_oSQLServerDataAdapter = new SqlDataAdapter(m_oSQLServerCommand);
                m_oSQLServerDataAdapter.Fill(credentialsresultset);
                DataTable proxydtcredentials = credentialsresultset.Tables[0];
                DataRow proxydrcredentials;
                if (proxydtcredentials != null && proxydtcredentials.Rows.Count > 0)
                {
                    proxydrcredentials = null;
                    proxydrcredentials = proxydtcredentials.Rows[0];

                    if (proxydrcredentials != null)
                    {
                        if (proxydrcredentials["UseDefault"] != DBNull.Value)
                        {
                            useDefault = Convert.ToBoolean(proxydrcredentials["UseDefault"]);
                        }
                        if (proxydrcredentials["User"] != DBNull.Value)
                        {
                            proxyUser = proxydrcredentials["User"].ToString();
                        }
                        if (proxydrcredentials["Password"] != DBNull.Value)
                        {
                            // The stored password is decrypted with CCrypt before it is handed
                            // back through the ref argument.
                            proxyPassword = myEncrypt.DecryptString(proxydrcredentials["Password"].ToString());
                        }
                        if (proxydrcredentials["Domain"] != DBNull.Value)
                        {
                            proxydomain = proxydrcredentials["Domain"].ToString();
                        }
                    }
                }

                DataSet wsurlresultset = new DataSet("DataSet");
                m_oSQLServerCommand = new SqlCommand("NET_GetWebServiceTypes", m_oSQLServerConnection);
                m_oSQLServerCommand.CommandTimeout = DBCommandTimeout;
                m_oSQLServerCommand.CommandType = CommandType.StoredProcedure;

                m_oSQLServerDataAdapter = new SqlDataAdapter(m_oSQLServerCommand);
                m_oSQLServerDataAdapter.Fill(wsurlresultset);
                DataTable wsurldt = wsurlresultset.Tables[0];
                DataRow[] wsurldr;
                if (wsurldt != null && wsurldt.Rows.Count > 0)
                {
                    // Filters the table in memory for the row whose ID is 2. For example, rows
                    // with IDs 1, 2 and 3 yield only the URL of the ID 2 row. When no row matches,
                    // wsURL keeps the value passed in.
                    wsurldr = wsurldt.Select("ID = " + 2);

                    if (wsurldr != null && wsurldr.Length > 0 && wsurldr[0]["URL"] != DBNull.Value)
                    {

                        wsURL = wsurldr[0]["URL"].ToString();
                    }
                }

                DataSet wscredentialsresultset = new DataSet("DataSet");
                m_oSQLServerCommand = new SqlCommand("NET_GetOperatorWSCredentials", m_oSQLServerConnection);
                m_oSQLServerCommand.CommandTimeout = DBCommandTimeout;
                m_oSQLServerCommand.CommandType = CommandType.StoredProcedure;

                SqlParameter nParam = m_oSQLServerCommand.Parameters.Add("@OperatorGUID", SqlDbType.NVarChar, 250);
                nParam.Value = operatorGUID;
                m_oSQLServerDataAdapter = new SqlDataAdapter(m_oSQLServerCommand);
                m_oSQLServerDataAdapter.Fill(wscredentialsresultset);
                DataTable wscredentialsdt = wscredentialsresultset.Tables[0];
                if (wscredentialsdt != null && wscredentialsdt.Rows.Count > 0)
                {
                    // Uses the same ID 2 filter as the web-service URL lookup above.
                    DataRow[] wscredentialsdr = wscredentialsdt.Select("ID = " + 2);
                    if (wscredentialsdr != null && wscredentialsdr.Length > 0)
                    {
                        if (wscredentialsdr[0]["WSUserName"] != DBNull.Value)
                        {
                            dealerID = wscredentialsdr[0]["WSUserName"].ToString();
                        }
                        if (wscredentialsdr[0]["WSPassword"] != DBNull.Value)
                        {
                            wspassword = myEncrypt.DecryptString(wscredentialsdr[0]["WSPassword"].ToString());
                        }
                        // This check comes after WSUserName, so when both columns hold values,
                        // dealerID ends up with WSDealerdID. The WSUserName value survives only
                        // when WSDealerdID is DBNull.
                        if (wscredentialsdr[0]["WSDealerdID"] != DBNull.Value)
                        {
                            dealerID = wscredentialsdr[0]["WSDealerdID"].ToString();
                        }
                    }
                }
            }
            catch
            {
                // Rethrown after the finally block has closed the shared connection.
                throw;
            }
            finally
            {
                // Runs on both success and failure, so each call leaves the connection closed and
                // the next call opens a fresh one.
                CloseConnection();
            }
        }


        /// <summary>
        /// This will get Panel product Id.
        /// </summary>
        public string GetPanelProductID(string sPanelGUID)
        {
            string sConnectionString = string.Empty;
            SqlConnection connection = null;
            SqlCommand command = null;
            SqlDataReader reader = null;
            string productID = string.Empty;
            try
            {
                sConnectionString = CGlobalSettings.GetServerDBConnectString();
                connection = new SqlConnection(sConnectionString);
                connection.Open();
                command = new SqlCommand("select * from accountpanelmapping where AccountGUID= @AccountGUID", connection);
                // A null GUID is sent as an empty string rather than as a null value.
                command.Parameters.AddWithValue("@AccountGUID", (object)sPanelGUID ?? string.Empty);
                reader = command.ExecuteReader();
                while (reader.Read())
                {
                    // Reads column 1 by position, so the column order of the table matters. Each
                    // row overwrites the previous value: with several matches the last row read
                    // wins, and with no match productID stays empty.
                    productID = reader.GetValue(1).ToString();

                }
                reader.Close();
            }
            catch (Exception)
            {
                // Any failure, from opening the connection to reading rows, yields null. Callers
                // can tell this apart from the empty string returned when no row matches.
                return null;
            }
            finally
            {
                // This cleanup runs on both the normal and the null-returning path. On success the
                // reader is already closed, and disposing it again has no further effect.
                if (reader != null)
                {
                    reader.Dispose();
                }
                if (connection != null)
                {
                    connection.Close();
                }
                if (command != null)
                {
                    command.Dispose();
                }
            }

            // Returns the product ID from the last matching row, or an empty string when no row
            // matched.
            return productID;

        }

        #endregion



    }


}
