/*
 * Collects static helpers used across the program. They cover input checks for host names, IP
 * addresses, number ranges and allowed characters, and a two-byte CRC made by chaining
 * CRC16.CalcCRC16GV4 over a buffer. Database checks read paths and settings from CGlobalSettings
 * or count panel lock rows in the server database. The date helpers parse day-first or month-first
 * strings using the installed culture's separators, work out the next run date from a schedule
 * type and weekday mask, and place start and stop times around the current day, including windows
 * that cross midnight. The format getters read the user's regional patterns from the registry
 * once, cache them in public static fields, and fall back to standard format specifiers on
 * failure.
 */
using System;
using System.Text;
using System.IO;
using System.Data.SqlClient;
using System.Data;
using System.Diagnostics;
using System.Globalization;
using System.Windows.Forms;


namespace BRATEZA.GlobalSettings
{
    public class CUtility
    {
        /// <summary>
        /// The magic panel set differs only by also banning the space character.
        /// </summary>
        public const string INVALID_CHARACTERS_FOR_FILE_NAME = @"\/:*?""<>|'";
        public const string INVALID_CHARACTERS_FOR_MAGIC_PANEL_FILE_NAME = @"\/:*?""<> |'";
        public CUtility()
        {
        }


        #region Public Functions

        /// <summary>
        /// IsValidHost_IPAddress returns true at once when bCheckHost is set, so this returns true
        /// for any string, including null.
        /// </summary>
        public static bool IsValidHost(string sIPAddress)
        {
            return IsValidHost_IPAddress(sIPAddress, true);
        }

        public static bool IsValidIPAddress(string sIPAddress)
        {
            return IsValidHost_IPAddress(sIPAddress, false);
        }
        /// <summary>
        /// Each byte is fed to CalcCRC16GV4 together with the running value, starting from the seed
        /// 7439, and each step's result becomes the next step's input. The final int is cut to 16
        /// bits and returned as two bytes in the machine's byte order, low byte first on
        /// little-endian systems. An empty input returns the seed's bytes.
        /// </summary>
        public static byte[] GetCRC(byte[] input)
        {
            byte[] retvalue = null;
            int adamCRC = 7439;
            int uiPrevCRC = 7439;
            CRC16 cCRC = new CRC16();
            for (int i = 0; i < input.Length; i++)
            {
                byte ch = input[i];
                cCRC.CalcCRC16GV4(uiPrevCRC, ch, out adamCRC);
                uiPrevCRC = adamCRC;
            }
            UInt16 crc = (UInt16)adamCRC;
            retvalue = System.BitConverter.GetBytes(crc);
            return retvalue;
        }
        #endregion

        #region Private Functions
        /// <summary>
        /// A trailing dot is rejected first. If the first dot-separated part contains any
        /// non-digit, the string is taken as a host name and accepted; otherwise exactly four
        /// parts, each from 0 to 255, are required. IsWholeNumber("") is true, so ".1.1.1" reaches
        /// the range check and fails there.
        /// </summary>
        private static bool IsValidHost_IPAddress(string sIPAddress, bool bCheckHost)
        {
            try
            {
                if (bCheckHost)
                {
                    return true;
                }

                string sSpecialChar = ".";
                char[] sepchar = sSpecialChar.ToCharArray();
                string[] s = sIPAddress.Split(sepchar);

                if (sIPAddress.EndsWith("."))
                {
                    return false;
                }
                //This is Host Name
                if (s.Length == 1)
                {
                    if (bCheckHost)
                    {
                        return true;
                    }
                }
                 bool bRetVal;
                try
                {
                    bRetVal = IsWholeNumber(s[0]);
                    if (!bRetVal)
                    {
                        return true;
                    }
                }
                catch
                {
                    return true;
                }

                //This is IP Address
                if (s.Length == 4)
                {
                    // IsNumberWithinRange also rejects empty parts, so "1..1.1" splits into four
                    // parts and is still false.
                    foreach (string t in s)
                    {
                        if (!(IsNumberWithinRange(t, 0, 255)))
                        {
                            return false;
                        }
                    }
                    return true;
                }


                return false;

            }//try
            catch (FormatException)
            {
                return false;
            }
           
        }

        /// <summary>
        /// Both bounds are inclusive. An empty, non-numeric or beyond-Int32 string makes Parse
        /// throw, and that is reported as false rather than passed on.
        /// </summary>
        public static bool IsNumberWithinRange(string sNumber, int nMinValue, int nMaxValue)
        {
            try
            {
                if ((Int32.Parse(sNumber) >= nMinValue)
                    && (Int32.Parse(sNumber) <= nMaxValue))
                {
                    return true;
                }

                return false;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Checks each character against sValidCharacters one at a time. An empty expression
        /// passes, and an empty valid set fails every non-empty expression.
        /// </summary>
        public static bool IsValidCharacters(string sExpression, string sValidCharacters)
        {
            string sChar;
            for (int nCharLoop = 0; nCharLoop < sExpression.Length; nCharLoop++)
            {
                sChar = sExpression.Substring(nCharLoop, 1);
                if (sValidCharacters.IndexOf(sChar, 0) == -1) return false;
            }
            return true;
        }

        /// <summary>
        /// For Access, both the database file in the temp DAT folder and the audit file must exist.
        /// For any other DBType only the temp DAT folder itself and the audit file are checked.
        /// </summary>
        public static bool CheckDBExists()
        {
            string sDBFile = "", sAuditDBFile = "";
            bool bODBC = false;

            sDBFile = CGlobalSettings.GetTempDATFolder() + CGlobalSettings.DBName;
            sAuditDBFile = CGlobalSettings.GetFolderValue(FolderType.Audit) + "\\" + CGlobalSettings.AuditName;
            if (CGlobalSettings.GetFolderValue(FolderType.DBType) == "Access")
            {
                return ((System.IO.File.Exists(sDBFile)) && (System.IO.File.Exists(sAuditDBFile)));
            }
            else
            {
                try
                {
                    bODBC = (System.IO.Directory.Exists(CGlobalSettings.GetTempDATFolder()) && System.IO.File.Exists(sAuditDBFile));

                    return bODBC;
                }
                catch (Exception)
                {
                    return false;
                }
            }
        }

        /// <summary>
        /// Only the ODBC type needs settings here: a blank connection string or database name
        /// returns false. Any other DBType returns true, and an exception while reading the
        /// settings returns false.
        /// </summary>
        public static bool CheckSQLSettings()
        {
            try
            {
                if (CGlobalSettings.GetFolderValue(FolderType.DBType) == "ODBC")
                {
                    if ((CGlobalSettings.GetFolderValue(FolderType.ConnectionString) == "") ||
                        (CGlobalSettings.GetFolderValue(FolderType.SQLDatabaseName) == ""))
                    {
                        return false;
                    }
                }
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Returns "" when dtVal equals DateTime's default value, compared through their
        /// current-culture strings, or when its year is 1899 or 99. Otherwise it returns the
        /// current-culture ToString of dtVal. Example: 30 December 1899 gives "".
        /// </summary>
        public static string ValidateDateTime(DateTime dtVal, string sFormat)
        {
            DateTime dtNullCheck;
            
            dtNullCheck = new DateTime();
            string sTemp=dtNullCheck.ToString();

            if (dtVal.ToString() == sTemp) return "";
            if (dtVal.Year == 1899 || dtVal.Year == 99) return "";

            return dtVal.ToString();
        }
        /// <summary>
        /// Each character above 255, that is outside Latin-1, is replaced by '?' everywhere in the
        /// string. Replace keeps the length, so the loop index stays valid. Example: "a€b" becomes
        /// "a?b".
        /// </summary>
        public static string ConvertSpecialChars(string sInputString)
        {
            for (int nCharLoop = 0; nCharLoop < sInputString.Length; nCharLoop++)
            {
                char[] charArray;
                char charTemp;
                charArray = sInputString.Substring(nCharLoop, 1).ToCharArray();
                charTemp = charArray[0];
                if (charTemp > 255)
                {
                    sInputString = sInputString.Replace(charTemp, '?');
                }
            }
            return sInputString;
        }
        public static string GetGUID()
        {
            System.Guid guid = System.Guid.NewGuid();
            return guid.ToString();
        }

        /// <summary>
        /// Wraps each character found in CharsToBeReplaced in square brackets and copies other
        /// characters unchanged. Example: "50%_off" with '%' and '_' gives "50[%][_]off". A
        /// character listed twice in the array is wrapped twice.
        /// </summary>
        public static string ReplaceCharacters(char[] CharsToBeReplaced, string sOriginalString) 
        {
            string sNewString="";

            for (int nCharLoop = 0; nCharLoop < sOriginalString.Length; nCharLoop++)
            {
                bool bValueChar=true;

                for (int nIndex = 0; nIndex < CharsToBeReplaced.Length; nIndex++)
                {
                    if (sOriginalString[nCharLoop] == CharsToBeReplaced[nIndex])
                    {
                        sNewString += "[" +  sOriginalString[nCharLoop].ToString() + "]";
                        bValueChar = false;
                    }
                }
                if (bValueChar)
                {
                    sNewString += sOriginalString[nCharLoop].ToString();
                }
            }

            return sNewString;
        }

        /// <summary>
        /// Matches names the way Process.GetProcessesByName expects them, without the .exe
        /// extension. Returns true when at least one such process exists on the local machine.
        /// </summary>
        public static bool IsProcessRunning(string sProcessName)
        {
            bool IsRun = false;
            Process[] daemonList;
            daemonList = Process.GetProcessesByName(sProcessName);
            if (daemonList.Length != 0)
            {
                IsRun = true;
            }
            else
            {
                IsRun = false;
            }
            return IsRun;
        }

        /// <summary>
        /// sLockOrUnlock must be "LockPanel" or "UnlockPanel"; with any other value no command is
        /// built and ExecuteScalar throws. LockPanel counts the panel's lock rows held by a
        /// different operator, UnlockPanel counts any unlock row for the panel, and a non-zero
        /// count returns true. Null GUIDs are sent as DBNull, which SQL comparisons never match, so
        /// they give false. The connection is closed and the command disposed in every case, and
        /// errors reach the caller.
        /// </summary>
        public static bool IsPanelLocked(string sPanelGUID, string sOperatorGUID, string sLockOrUnlock)
        {
            string sConnectionString = string.Empty;
            SqlConnection connection = null;
            SqlCommand command = null;
            int retVal;

            try
            {
                sConnectionString = CGlobalSettings.GetServerDBConnectString();
                connection = new SqlConnection(sConnectionString);
                connection.Open();
                if (sLockOrUnlock.Equals("LockPanel"))
                {
                    command = new SqlCommand("Select count(*) from LockPanel where PanelGUID = @PanelGUID AND OperatorGUID != @OperatorGUID", connection);
                    command.Parameters.AddWithValue("@PanelGUID", (object)sPanelGUID ?? DBNull.Value);
                    command.Parameters.AddWithValue("@OperatorGUID", (object)sOperatorGUID ?? DBNull.Value);
                }
                else if (sLockOrUnlock.Equals("UnlockPanel"))
                {
                    command = new SqlCommand("Select count(*) from UnlockPanel where PanelGUID = @PanelGUID", connection);
                    command.Parameters.AddWithValue("@PanelGUID", (object)sPanelGUID ?? DBNull.Value);
                }
                retVal = (int)command.ExecuteScalar();
                if (retVal == 0)
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                if (connection != null)
                {
                    connection.Close();
                }
                if (command != null)
                {
                    command.Dispose();
                }
            }
        }

        /// <summary>
        /// Reads the minutes between the panel's UnlockPanel Date and the server's current time; 4
        /// or more returns true. Example: unlocked at 10:00, a check at 10:05 gives 5 and true, and
        /// a check at 10:03 gives 3 and false. DATEDIFF counts minute boundaries crossed, so
        /// 10:00:59 to 10:01:00 already counts as 1. With several rows the first one returned is
        /// used. With no row, ExecuteScalar yields null, the int cast throws and the exception
        /// reaches the caller.
        /// </summary>
        public static bool IsUnlockFalse(string sPanelGUID)
        {
            string sConnectionString = string.Empty;
            SqlConnection connection = null;
            SqlCommand command = null;

            try
            {
                sConnectionString = CGlobalSettings.GetServerDBConnectString();
                connection = new SqlConnection(sConnectionString);
                connection.Open();

                command = new SqlCommand("select DATEDIFF(minute,Date, getdate()) from UnlockPanel where PanelGUID = @PanelGUID", connection);
                command.Parameters.AddWithValue("@PanelGUID", (object)sPanelGUID ?? DBNull.Value);
                int retVal = (int)command.ExecuteScalar();
                if (retVal >= 4)
                {
                    // Unlock has happened more than 4 minute.
                    return true;
                }
                // Unlock has happened in last 4 minute.
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                if (connection != null)
                {
                    connection.Close();
                }
                if (command != null)
                {
                    command.Dispose();
                }
            }
        }

        /// <summary>
        /// Splits both sFormat and sDateTime on the installed UI culture's date and time separators
        /// plus space, '/' and ':'. If the format's first part starts with "d" the input is day
        /// first, otherwise month first. The year is always the third part, followed by hour,
        /// minute, second and an optional AM/PM. Example: format "dd/MM/yyyy hh:mm:ss tt" with
        /// "25/12/24 03:04:05 PM" gives 25 December 2024, 15:04:05. An empty input returns true
        /// with DateTime's default value, and any parse error or impossible date returns false with
        /// that same default.
        /// </summary>
        public static bool ConvertCustomToPCFormat(string sDateTime, string sFormat, out DateTime oPCFormatDateTime)
        {
            oPCFormatDateTime = new DateTime();
            int nMonthIndex = 0, nDayIndex = 0, nHour = 0, nMinutes = 0, nSeconds = 0, nAdd = 0;

            try
            {
                
                if (sDateTime == "")
                {
                    return true;
                }
                char[] separators = { '/', ':', ' ', '/', ':' };

                char[] charArray;
                charArray = System.Globalization.CultureInfo.InstalledUICulture.DateTimeFormat.DateSeparator.ToCharArray();
                // Only the first character of each culture separator is used, because Split takes
                // single characters.
                separators[0] = charArray[0];
                charArray = System.Globalization.CultureInfo.InstalledUICulture.DateTimeFormat.TimeSeparator.ToCharArray();
                separators[1] = charArray[0];

                string[] oFormat;
                oFormat = sFormat.Split(separators);

                if (oFormat[0].StartsWith("d"))
                {
                    nDayIndex = 0;
                    nMonthIndex = 1;
                }
                else
                {
                    nDayIndex = 1;
                    nMonthIndex = 0;
                }

                string[] sDateTimeSplit;
                sDateTimeSplit = sDateTime.Split(separators);
                // PM adds 12 to the hour; AM or a missing seventh part leaves it unchanged. With AM
                // or PM, 12 counts as 0 first, so 12 AM is 00 and 12 PM is 12.
                if (sDateTimeSplit.Length > 6 && string.Compare(sDateTimeSplit[6], "PM", true) == 0)
                {
                    nAdd = 12;
                }
                
                if (sDateTimeSplit.Length >= 4)
                {
                    nHour = Int32.Parse(sDateTimeSplit[3]);
                    if (sDateTimeSplit.Length > 6 && nHour == 12)
                    {
                        nHour = 0;
                    }
                    nHour += nAdd;
                }
                if (sDateTimeSplit.Length >= 5)
                {
                    nMinutes = Int32.Parse(sDateTimeSplit[4]);
                }
                if (sDateTimeSplit.Length >= 6)
                {
                    nSeconds = Int32.Parse(sDateTimeSplit[5]);
                }

                int nYear;
                nYear = Int32.Parse(sDateTimeSplit[2]);
                // Two-digit years pivot at 70: 24 becomes 2024 and 85 becomes 1985. Years of 100
                // or more are kept as given.
                if (nYear < 100)
                {
                    if (nYear < 70)
                        nYear = 2000 + nYear;
                    else
                        nYear = 1900 + nYear;
                }

                DateTime oTempDateTime;
                oTempDateTime = new DateTime(nYear,
                    Int32.Parse(sDateTimeSplit[nMonthIndex]),
                    Int32.Parse(sDateTimeSplit[nDayIndex]),
                    nHour,
                    nMinutes,
                    nSeconds);

                oPCFormatDateTime = oTempDateTime;
                return true;
            }
            catch (Exception)
            {
                oPCFormatDateTime = new DateTime();
                return false;
            }
        }

        /// <summary>
        /// Based on the TimeWindowType, will calculate when the next 
        /// process should occur. For None the date before TodayStart is set.
        /// </summary>
        /// <param name="TimeWindowType">the time window</param>
        /// <param name="TodayStart">the current date with the time set at 00:00:00</param>
        /// <param name="DayOfWeekMask">the days of the week to process on</param>
        /// <param name="NextProcessDate">the calculated next process date</param>
        public static void CalculateNextProcessDate(int TimeWindowType, DateTime TodayStart, 
            byte DayOfWeekMask, ref DateTime NextProcessDate)
        {
            double nCurrentTimeWindow = -1;
            byte nCurrentDayOfWeek = 0, nNextDay = 0;

            bool bFoundNextDay = false;
            int nLoop;

            switch(TimeWindowType)
            {
                // Daily and weekly ignore DayOfWeekMask and add a fixed number of days to
                // TodayStart.
                case 0:  //Daily
                    nCurrentTimeWindow = 1;
                    NextProcessDate = TodayStart.AddDays(1);
                    break;
                case 2:  //Weekly
                    nCurrentTimeWindow = 1;
                    NextProcessDate = TodayStart.AddDays(7);
                    break;
                // AddMonths clamps to the last day of the target month, so 31 January gives 28 or
                // 29 February.
                case 3:  //Monthly
                    nCurrentTimeWindow = 1;
                    NextProcessDate = TodayStart.AddMonths(1);
                    break;
                case 1:  //On Day(s) of the week
                    nCurrentTimeWindow = 1;

                    // DayOfWeek numbers Sunday 0 to Saturday 6. Only mask bits 1 to 7 are read:
                    // bit 1 is Monday through bit 6 Saturday, and bit 7 (value 128) is Sunday. The
                    // search starts at tomorrow's bit, and each miss adds one day to an offset
                    // that began at 1.
                    nCurrentDayOfWeek = (byte)(TodayStart.DayOfWeek);
                    for (nLoop = nCurrentDayOfWeek + 1; nLoop < 8; nLoop++)
                    {
                        nNextDay = (byte)(DayOfWeekMask & (byte)(System.Math.Pow(2, nLoop)));
                        if (nNextDay > 0)
                        {
                            bFoundNextDay = true;
                            break;
                        }
                        else nCurrentTimeWindow += 1;
                    }
                    // Wraps to the start of the week, up to and including today's bit, so a mask
                    // holding only today's day gives seven days ahead. Example: on Wednesday with
                    // Monday and Friday set, Thursday is skipped and Friday is found, giving +2
                    // days. A mask with none of bits 1 to 7 collects all seven misses and gives +8
                    // days.
                    if (!bFoundNextDay)
                    {
                        for (nLoop = 1; nLoop <= nCurrentDayOfWeek; nLoop++)
                        {
                            nNextDay = (byte)(DayOfWeekMask & (byte)(System.Math.Pow(2, nLoop)));
                            if (nNextDay > 0)
                            {
                                bFoundNextDay = true;
                                break;
                            }
                            else nCurrentTimeWindow += 1;
                        }
                    }
                    NextProcessDate = TodayStart.AddDays(nCurrentTimeWindow);
                    break;
                default://None
                    // Any type number other than 0 to 3 also lands here.
                    nCurrentTimeWindow = -1;
                    NextProcessDate = TodayStart.AddDays(-1);
                    break;
            }
        }

        /// <summary>
        /// This function will assume dtCurrentDT is in the correct TimeZone
        /// </summary>
        /// <param name="dtCurrentDT"></param>
        /// <param name="tStartTime"></param>
        /// <param name="tStopTime"></param>
        /// <param name="dtStartDT"></param>
        /// <param name="dtStopDT"></param>
        public static void CalculateStartStop(DateTime dtCurrentDT, TimeSpan tStartTime, TimeSpan tStopTime,
            ref DateTime dtStartDT, ref DateTime dtStopDT)
        {
            DateTime curDate = dtCurrentDT.Date;
            TimeSpan curTime = dtCurrentDT.TimeOfDay;
            // Used as the end of the day in the test below, so the current time 23:59:59 itself
            // fails that test and goes to the else branch.
            TimeSpan oneDayTimeSpan = new TimeSpan(23, 59, 59);

            //see if the time range spans 2 days
            if (tStartTime.CompareTo(tStopTime) == 1)
            {
                //if between the stop time and less than 11:59:59
                if(curTime.CompareTo(tStopTime) == 1 && curTime.CompareTo(oneDayTimeSpan) == -1)
                {
                    // Reached when now is after the stop time, so the window taken is the coming
                    // one. With 22:00 to 06:00, both 12:00 and 23:00 give a start today at 22:00
                    // and a stop tomorrow at 06:00. A current time equal to the stop time goes to
                    // the other branch.
                    dtStartDT = curDate.Add(tStartTime);
                    //but your stop time would be tomorrow
                    dtStopDT = curDate.AddDays(1).Add(tStopTime);
                }
                else
                {
                    // Example: now 03:00 gives start yesterday at 22:00 and stop today at 06:00.
                    dtStartDT = curDate.AddDays(-1).Add(tStartTime);
                    dtStopDT = curDate.Add(tStopTime);
                }
            }
            else  //start and stop times on the same day
            {
                // Equal start and stop times also land here and give a zero-length window. Both
                // times are set for today even when the stop time has already passed.
                dtStartDT = curDate.Add(tStartTime);
                dtStopDT = curDate.Add(tStopTime);
            }


        }

        /// <summary>
        /// Filled on the first successful call and returned from then on. Because the field is
        /// public, setting it back to "" makes the next call read the registry again.
        /// </summary>
        public static string m_sDateTimeFormatWithoutSec = "";
        public static string GetDateTimeFormatWithoutSec()
        {
            try
            {
                if (m_sDateTimeFormatWithoutSec == "")
                {
                    string sTempDateTime="";
                    // A missing key, or a missing sTime, sShortDate or sTimeFormat value, throws
                    // NullReferenceException. The catch turns that into "g" without caching it, so
                    // later calls try again.
                    Microsoft.Win32.RegistryKey TempKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"Control Panel\International\", false);
                    object sTemp = TempKey.GetValue("sTime");

                    sTempDateTime= TempKey.GetValue("sShortDate").ToString() + " "
                        + TempKey.GetValue("sTimeFormat").ToString();

                    // Drops the time separator followed by "ss": with sTime ":" and the pattern
                    // "dd/MM/yyyy HH:mm:ss", the result is "dd/MM/yyyy HH:mm". A pattern without
                    // that exact sequence keeps its seconds.
                    m_sDateTimeFormatWithoutSec = sTempDateTime.Replace(sTemp.ToString() + "ss", "");

                }
                return m_sDateTimeFormatWithoutSec;
            }
            catch
            {
                return "g";
            }
        }

        public static string m_sDateTimeFormatWithoutYearAndSec = "";
        public static string GetDateTimeFormatWithoutYearAndSec()
        {
            string sTempShortDate = "";
            try
            {
                if (m_sDateTimeFormatWithoutYearAndSec == "")
                {
                    string[] sDateTimeSplit;
                    string sTempDateTime = "";
                    Microsoft.Win32.RegistryKey TempKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"Control Panel\International\", false);
                    string sDateSep = TempKey.GetValue("sDate").ToString();
                    sTempShortDate = TempKey.GetValue("sShortDate").ToString();
                    // Date parts starting with "y" are dropped and the rest rejoined with the
                    // separator. Examples: "dd/MM/yyyy" with "/" gives "dd/MM", and "yyyy-MM-dd"
                    // with "-" gives "MM-dd".
                    sDateTimeSplit = sTempShortDate.Split(sDateSep.ToCharArray());
                    sTempShortDate = "";

                    for (int nIndex = 0; nIndex < sDateTimeSplit.Length; nIndex++)
                    {
                        if (!sDateTimeSplit[nIndex].StartsWith("y"))
                        {
                            sTempShortDate = sTempShortDate + sDateTimeSplit[nIndex] + sDateSep;
                        }
                    }
                    // Removes the separator left after the last kept part; TrimEnd strips any of
                    // the separator's characters from the end.
                    sTempShortDate = sTempShortDate.TrimEnd(sDateSep.ToCharArray());


                    object sTemp = TempKey.GetValue("sTime");
                    sTempDateTime = sTempShortDate + " " + TempKey.GetValue("sTimeFormat").ToString();

                    m_sDateTimeFormatWithoutYearAndSec = sTempDateTime.Replace(sTemp.ToString() + "ss", "");

                }
                return m_sDateTimeFormatWithoutYearAndSec;
            }
            catch
            {               
                return "g";
            }
        }

        public static string m_sTimeFormatWithoutSec = "";
        public static string GetTimeFormatWithoutSec()
        {
            try
            {
                if (m_sTimeFormatWithoutSec == "")
                {
                    string sTempDateTime="";
                    Microsoft.Win32.RegistryKey TempKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"Control Panel\International\", false);
                    object sTemp = TempKey.GetValue("sTime");

                    sTempDateTime = TempKey.GetValue("sTimeFormat").ToString();

                    // Removes the seconds from the time pattern alone in the same way, so
                    // "HH:mm:ss" becomes "HH:mm". On failure the standard long-time specifier "T"
                    // is returned uncached.
                    m_sTimeFormatWithoutSec = sTempDateTime.Replace(sTemp.ToString() + "ss", "");
                }
                return m_sTimeFormatWithoutSec;
            }
            catch
            {
                return "T";
            }
        }

        public static string m_sPCDateTimeFormat = "";
        public static string GetPCDateTimeFormat()
        {
            try
            {
                if (m_sPCDateTimeFormat == "")
                {
                    Microsoft.Win32.RegistryKey TempKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"Control Panel\International\", false);
                    // Keeps the full short date and time pattern, seconds included, and caches it
                    // after the first read; "g" is returned on failure.
                    m_sPCDateTimeFormat = TempKey.GetValue("sShortDate").ToString() + " " + TempKey.GetValue("sTimeFormat").ToString();
                }
                return m_sPCDateTimeFormat;
            }
            catch
            {
                return "g";
            }
        }

        /// <summary>
        /// True when no character falls outside ASCII 0 to 9. So "" is true, while "-5", "1.5" and
        /// " 7" are false, and null makes IsMatch throw.
        /// </summary>
        public static bool IsWholeNumber(string strNumber)
        {
            System.Text.RegularExpressions.Regex nonNumbersRegex = new System.Text.RegularExpressions.Regex("[^0-9]");

            return !nonNumbersRegex.IsMatch(strNumber);
        }

        public static void SetUniCodeFont(System.Windows.Forms.Control.ControlCollection objControls)
        {
            // A new clsFont is built on each call, and the whole control collection is passed to
            // its SetFont.
            RPSFont.clsFont f = new RPSFont.clsFont();
            f.SetFont(objControls);
        }
        #endregion
    }
}
