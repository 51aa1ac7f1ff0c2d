/*
 * Dialog that lets the user pick a UTC offset and hands it back as strings. On load it reads the
 * zone display names from the registry and turns each one into an offset label such as
 * "[UTC+05:30]" plus a place text. It groups them so the combo box shows each label once, at the
 * head of its group. It then preselects the label for the passed-in minutes and sign, or for the
 * local zone when none are given. The selection handlers write the chosen offset into m_HoursUTC,
 * m_MinsUTC and sSign. Ok hides the form keeping them, while Cancel and any caught error hide it
 * with both offset fields set to empty strings.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Text.RegularExpressions;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using Microsoft.Win32;
using System.Linq;
namespace ConfigWizard
{
	/// <summary>
	/// Time zone selection dialog
	/// </summary>
    public partial class TimezoneSelector : Form
	{
       
        /// <summary>
        /// Every registry zone that passes the offset filter, as an offset label and a place text;
        /// SetData copies it to build the grouped rows.
        /// </summary>
        private DataTable dataTZCountries;
        /// <summary>
        /// Holds the same rows as dataTZCountries, never removed; the selection handlers look up a
        /// place text here to find its offset label.
        /// </summary>
        private DataTable dataComplete;
        /// <summary>
        /// Rows of dataTable whose label matches the initial offset; ApplyView uses the first one.
        /// </summary>
        private DataRow[] drsearch;
        /// <summary>
        /// Grouped rows bound to the combo box: only the first row of each offset group carries the
        /// label, and the rest have an empty UTC column.
        /// </summary>
        private DataTable dataTable;
        /// <summary>
        /// After a selection this holds two digits such as "05", or "0" for plain UTC; it is empty
        /// after Cancel or an error, and stays readable once the form is hidden.
        /// </summary>
        public string m_HoursUTC; // hours UTC
        public string m_MinsUTC; // mins UTC
        /// <summary>
        /// Set when Down is pressed on the closed combo, so the next SelectedIndexChanged takes the
        /// keyboard path; any other key clears it.
        /// </summary>
        private bool bKeyDown;
        /// <summary>
        /// Input offset as a count of whole minutes in text, with the sign kept apart in sSign;
        /// null or empty means the local zone is used.
        /// </summary>
        public string sHours;
        /// <summary>
        /// Sign flag: "1" means a minus label and any other value a plus label; the selection
        /// handlers write it back in the same form.
        /// </summary>
        public string sSign;

        public TimezoneSelector()
        {
            InitializeComponent();
        }
        /// <summary>
        /// load form and populate tz view
        /// </summary>
        /// <param name="sender">Target</param>
        /// <param name="e">EventArg</param>
        private void TimezoneSelector_Load(object sender, EventArgs e)
        {
            try
            {
                // Integer division gives whole hours. For example, "330" gives 5 hours and a
                // remainder of 30, shown as "05" and "30". Null or empty text opens on the local
                // zone; non-numeric text throws and lands in the catch below.
                int iMinutes = String.IsNullOrEmpty(sHours) ? 0 : int.Parse(sHours);
                double iHalfIncrements = iMinutes / 60;
                double remainder = iMinutes - (int)(iHalfIncrements * 60);
                
                // The tables must exist before SetData, which adds their columns and rows.
                dataTable = new DataTable("TimeZone");
                dataTZCountries = new DataTable("TZCountries");
                dataComplete = new DataTable("Complete");

                // fill the tz lists
                SetData();


                // The combo box gets the two column names of dataTable along with the table
                // itself.
                cbotimezone.SourceDataString = new string[2] { "UTC", "Countries" };
                cbotimezone.SourceDataTable = dataTable;

                int iTimeZoneSign = Math.Sign(Convert.ToDouble(m_HoursUTC));

               string strResult = null;
                m_HoursUTC = String.Format("{0:D2}", Convert.ToInt32(iHalfIncrements));
               m_MinsUTC = String.Format("{0:D2}", Convert.ToInt32(remainder));

               // With a caller offset the label is built from sSign, and an hour part of "00"
               // selects the plain "[UTC]" label.
               if (!String.IsNullOrEmpty(sHours))
               { 
                    if (m_HoursUTC != "00")
                    {
                        // For example, sHours "300" with sign "1" gives "[UTC-05:00]"; the same
                        // input with any other sign gives "[UTC+05:00]".
                        if (sSign == "1")
                        {
                            strResult = "[UTC-" + m_HoursUTC + ":" + m_MinsUTC+"]";
                        }
                        else
                        {
                            strResult = "[UTC+" + m_HoursUTC + ":" + m_MinsUTC+"]";
                        }
                    }
                    else
                    {
                        strResult = "[UTC]";
                    }
              }
                else
                {
                   TimeZone localZone = TimeZone.CurrentTimeZone;
                   TimeSpan currentOffset = localZone.GetUtcOffset(DateTime.Now);
                    m_HoursUTC = currentOffset.Hours.ToString("00");
                    m_MinsUTC = currentOffset.Minutes.ToString("00");
                    // During daylight saving one hour is taken off the hour part, so a current
                    // offset of +02:00 gives "01".
                    bool bDST = localZone.IsDaylightSavingTime(DateTime.Now);
                    if(bDST)
                    {
                        m_HoursUTC = (currentOffset.Hours - 1).ToString("00");
                    }
                    // The sign test reads the offset from before that adjustment. Negative hours
                    // format with their own minus, so -5 gives "[UTC-05:00]" with no sign added.
                    if (currentOffset.Hours < 0)
                    {
                        strResult = "[UTC" + m_HoursUTC + ":" + m_MinsUTC+"]";
                    }
                    else if (currentOffset.Hours > 0)
                    {
                        strResult = "[UTC+" + m_HoursUTC + ":" + m_MinsUTC+"]";
                    }
                    else if (currentOffset.Hours == 0)
                    {
                        strResult = "[UTC]";
                    }
                    else
                    {
                        strResult = "[UTC]";
                    }
                }

                // FillData puts each offset label on exactly one row, so this finds at most one
                // row.
                drsearch = dataTable.Select("UTC = '" + strResult + "'");
                 ApplyView();
             }
            catch (Exception )
            {
                // Any failure, such as non-numeric sHours or a missing registry key, leaves the
                // form hidden with empty offsets, the same result as Cancel.
                m_HoursUTC = "";
                m_MinsUTC = "";
                 this.Hide();
            }
       }

        /// <summary>
        /// Builds the zone lists from the registry Time Zones key, matching each Display value to a
        /// TimeZoneInfo by its display name.
        /// </summary>
        private void SetData()
        {
            ArrayList tempTZ = new ArrayList();
            ReadOnlyCollection<TimeZoneInfo> listTZ = TimeZoneInfo.GetSystemTimeZones();

            // The key is opened read-only. If the key is missing, GetSubKeyNames throws outside
            // the per-key try, so the error reaches the Load catch.
            RegistryKey parentKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion\\Time Zones\\", false);
         
            string[] subKeyNames = parentKey.GetSubKeyNames();
           
            foreach (string tempKeyName in subKeyNames)
            {
                try
                {
                    using (RegistryKey subKey = parentKey.OpenSubKey(tempKeyName, false))
                    {
                        // A subkey without a Display value throws here and is skipped by the empty
                        // catch.
                        var keyvalue = subKey.GetValue("Display").ToString();

                        var tzMatch = listTZ.FirstOrDefault(x => x.DisplayName == keyvalue);

                        if (tzMatch != null)
                        {
                            // Matched zones are kept only if their base offset lies between -720
                            // and +780 minutes, that is from -12:00 to +13:00. Names with no match
                            // in the system list are kept without this check.
                            if(tzMatch.BaseUtcOffset.TotalMinutes >=-720 && tzMatch.BaseUtcOffset.TotalMinutes <= 780)
                            {
                                keyvalue = keyvalue.Replace("GMT", "UTC");
                                tempTZ.Add(keyvalue);
                            }
                        }
                        else
                        {
                                keyvalue = keyvalue.Replace("GMT", "UTC");
                                tempTZ.Add(keyvalue);
                        }
                    }
                }
                catch (Exception)
                {
                }
            }
            // Sorting and then reversing gives descending order. The loop below finds the first
            // entry containing "UTC+", and the tail from there is reversed back to ascending. If
            // no entry has "UTC+", KingPos stays 0 and the whole list returns to ascending order.
            tempTZ.Sort();
            tempTZ.Reverse();
            int KingPos = 0;
            for(int k=0;k<tempTZ.Count;k++)
            {
                 if(tempTZ[k].ToString().Contains("UTC+"))
                 {
                     KingPos = k;
                    
                        break;
                }

                
            }
            int countKing = tempTZ.Count - KingPos;
            tempTZ.Reverse(KingPos, countKing);
            // All three tables share the UTC and Countries columns, so rows can be matched across
            // them.
            dataTZCountries.Columns.Add("UTC", typeof(string));
            dataTZCountries.Columns.Add("Countries", typeof(string));
            dataTable.Columns.Add("UTC", typeof(string));
            dataTable.Columns.Add("Countries", typeof(string));
            dataComplete.Columns.Add("UTC", typeof(string));
            dataComplete.Columns.Add("Countries", typeof(string));
            foreach (var item in tempTZ)
            {
                // The first match runs from the first word boundary to the last boundary before
                // whitespace. For "(UTC+05:30) Place" the match is "UTC+05:30", stored as
                // "[UTC+05:30]", and the place text becomes " Place" once the match and the
                // emptied "()" are removed.
                string sPattern = "\\b(\\S*)\\b";
                Match m = System.Text.RegularExpressions.Regex.Match(item.ToString(), sPattern, RegexOptions.ExplicitCapture|RegexOptions.IgnoreCase);
               
                string sCountry = item.ToString().Replace(m.Value,"").ToString().Replace("()","");
               
                    dataTZCountries.Rows.Add(new string[] { "[" + m.Value + "]", sCountry });
                    dataComplete.Rows.Add(new string[] { "[" + m.Value + "]", sCountry });
            }

            // Works on a copy so rows can be removed. Each pass takes the first remaining label,
            // hands all rows with that label to FillData, then removes them. Groups therefore
            // appear in order of first occurrence, and the loop ends when the copy is empty.
            DataTable dt = dataTZCountries.Copy();
            while (dt.Rows.Count != 0)
            {
                DataRow[] rows = dt.Select("UTC ='" + dt.Rows[0][0] + "'");
                FillData(dt.Rows[0][0].ToString(), rows);
                for (int j = 0; j <= rows.GetUpperBound(0); j++)
                {
                    dt.Rows.Remove(rows[j]);
                }
            }
        }

        /// <summary>
        /// Returns a new table with the same schema, holding copies of all rows in the order of the
        /// sort expression (for example "UTC ASC"); the source table keeps its rows.
        /// </summary>
        public static DataTable SortData(DataTable dtStart, string sort)
        {
            DataTable dt = dtStart.Clone();
            DataRow[] rows = dtStart.Select("", sort);
            foreach (DataRow row in rows)
            {
                dt.ImportRow(row);
            }
            return dt;
        }
        /// <summary>
        /// Refresh tze view with tze data
        /// </summary>
        public void ApplyView()
        {
                // A null or empty search result leaves the combo text as it is.
                if (drsearch != null)
                {
                    if ((drsearch.GetLength(0) > 0))
                    {
                      cbotimezone.Text = drsearch[0][0].ToString();
                    }
                }
        }

        /// <summary>
        /// Appends one offset group to dataTable: the first row carries the label and later rows
        /// get an empty UTC column, so the list shows each label once above its places.
        /// </summary>
        private void FillData(string SearchRow,DataRow[] ReturnedRows)
        {
            bool blanked = false;
            foreach (DataRow row in ReturnedRows)
            {
                if (!blanked)
                {
                    SearchRow = SearchRow.Replace("GMT", "UTC");
                    dataTable.Rows.Add(new string[] { SearchRow,row[1].ToString()});
                    blanked = true;
                }
                else
                {
                    dataTable.Rows.Add(new string[] { "" ,row[1].ToString() });
                }
            }
        }
       
        /// <summary>
        /// combobox event selectindechanged
        /// </summary>
        private void cbotimezone_SelectedIndexChanged(object sender, EventArgs e)
        {
           
            // Acts only while the list is closed: a change that follows Down takes the first
            // branch, and any other change takes the second.
            if (cbotimezone.DroppedDown == false)
            {
                if (this.bKeyDown == true)
                {

                    // Looks up the selected place in dataComplete, with quotes doubled for the
                    // filter syntax; the place must exist there, or drresult[0] throws.
                    string sTemp = cbotimezone.SelectedItem.Col2;
                    string filter = "Countries = '" + sTemp.Replace("'", "''") + "'";
                    DataRow[] drresult = dataComplete.Select(filter);
                    string compare =drresult[0].ItemArray[0].ToString();
                    int rowCount = dataTable.Rows.Count;
                    int count;
                    // Stops at the row whose label equals compare, or at the last index if no row
                    // does.
                    for (count = 0; count < rowCount-1; count++)
                    {
                        if (dataTable.Rows[count][0].ToString() == compare)
                        {
                            break;
                        }

                    }
                    string value = compare;
                    // When the selected row is not a group head, the scan goes on to the next
                    // non-empty label that differs from compare, so a place under [UTC+05:30]
                    // moves to the next group's label. If none is found, value may end up empty
                    // and compare is used instead.
                    if (cbotimezone.SelectedItem.Col1 == "")
                    {
                        rowCount = dataTable.Rows.Count;
                        for (; count < rowCount - 1; count++)
                        {
                            value = dataTable.Rows[count + 1][0].ToString();
                            if (value != compare)
                            {
                                if (value != "")
                                {
                                    break;
                                }
                            }
                        }
                    }
                        
                    if (count != -1)
                        {
                            // The handler is detached while Text is set, so a selection change
                            // raised by the assignment does not re-enter it.
                            cbotimezone.SelectedIndexChanged -= new System.EventHandler(this.cbotimezone_SelectedIndexChanged);
                            
                            if (value != "")
                            {
                                cbotimezone.Text = value;
                            }
                            else
                            {
                                cbotimezone.Text = compare;
                            }
                            
                           // Labels look like "[UTC+05:30]": characters 5 and 6 give "05", the two
                           // characters after the last colon give "30", and a minus sets sSign to
                           // "1". The five-character "[UTC]" gives "0" and "0".
                           if(cbotimezone.Text.Length > 5)
                            {
                                m_HoursUTC = cbotimezone.Text.Substring(5, 2);
                                m_MinsUTC = cbotimezone.Text.Substring((cbotimezone.Text.LastIndexOf(":") + 1), 2);
                            sSign = (cbotimezone.Text.Contains("-") == true ? "1" : "0");
                           }
                           else
                           {
                            m_HoursUTC = "0";
                            m_MinsUTC = "0";
                           }
                            cbotimezone.SelectedIndexChanged += new System.EventHandler(this.cbotimezone_SelectedIndexChanged);
                           
                        }
                    this.bKeyDown = false;
                }
                else
                {
  
                        string sTemp = cbotimezone.SelectedItem.Col2;
                        string filter = "Countries = '" + sTemp.Replace("'", "''") + "'";
                        DataRow[] drresult = dataComplete.Select(filter);
                        // Without the Down flag, the label comes straight from the selected
                        // place's row in dataComplete, taking the first row if a place text
                        // repeats.
                        int count = dataComplete.Rows.IndexOf(drresult[0]);
                        cbotimezone.SelectedIndexChanged -= new System.EventHandler(this.cbotimezone_SelectedIndexChanged);
                       
                        cbotimezone.Text = dataComplete.Rows[count][0].ToString();
                        if(dataComplete.Rows[count][0].ToString().Length > 5)
                        {
                            m_HoursUTC = dataComplete.Rows[count][0].ToString().Substring(5, 2);
                            m_MinsUTC = dataComplete.Rows[count][0].ToString().Substring((dataComplete.Rows[count][0].ToString().LastIndexOf(":") + 1), 2);
                        }
                    else
                        {
                        m_HoursUTC = "0";
                        m_MinsUTC = "0";
                        }
                        // Unlike the keyboard branch, this one sets sSign for plain UTC as well.
                        sSign = (dataComplete.Rows[count][0].ToString().Contains("-") == true ? "1" : "0");
                        cbotimezone.SelectedIndexChanged += new System.EventHandler(this.cbotimezone_SelectedIndexChanged);
                      
                    
                }
            }
        }

        private void cbotimezone_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (cbotimezone.DroppedDown == false)
                {
                    // Down on the closed list only raises the flag and returns; the selection
                    // change that follows reads it.
                    if (e.KeyCode == System.Windows.Forms.Keys.Down)
                    {
                        this.bKeyDown = true;
                        return;
                    }
                    else
                    {
                        this.bKeyDown = false;
                    }
                }
                if (e.KeyCode == System.Windows.Forms.Keys.Enter)
                {


                    // Enter shows the selected place's offset label and closes the list; the
                    // offset fields keep the values set by the last selection.
                    string sTemp = cbotimezone.SelectedItem.Col2;
                    string filter = "Countries = '" + sTemp.Replace("'", "''") + "'";
                    DataRow[] drresult = dataComplete.Select(filter);
                    int count = dataComplete.Rows.IndexOf(drresult[0]);
                    cbotimezone.SelectedIndexChanged -= new System.EventHandler(this.cbotimezone_SelectedIndexChanged);
                 
                    cbotimezone.Text = dataComplete.Rows[count][0].ToString();
                    cbotimezone.SelectedIndexChanged += new System.EventHandler(this.cbotimezone_SelectedIndexChanged);
                   
                    this.cbotimezone.DroppedDown = false;
                }
                if (e.KeyCode == System.Windows.Forms.Keys.Escape)
                {
                    this.cbotimezone.DroppedDown = false;
                }
                this.bKeyDown = false;
            }
            catch (Exception )
            {
                m_HoursUTC = "";
                m_MinsUTC = "";
                 this.Hide();
            }
       }

        /// <summary>
        /// The form is hidden rather than closed, so m_HoursUTC, m_MinsUTC and sSign stay readable
        /// on this instance.
        /// </summary>
        private void btnOk_Click(object sender, EventArgs e)
        {

            this.Hide();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
             // Empty offset strings mark a cancel; the form is only hidden.
             m_HoursUTC = "";
            m_MinsUTC = "";
             this.Hide();
        }

    }
}
