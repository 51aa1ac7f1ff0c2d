/*
 * Keeps the UOM settings as string values under one key below HKEY_LOCAL_MACHINE, with constants
 * naming the key paths and value names. CreateUOMRegistry seeds a full set of defaults the first
 * time the key is missing, and it picks panel-specific values from the static UOM_PanelType_ID, so
 * that field must be set before it runs. The Write and Read methods then change or fetch single
 * values, either under the UOM key or under any subkey passed in. Every value written here is a
 * string, so callers convert numbers and times themselves.
 */
using System;
using Microsoft.Win32;

namespace BRATEZA.GlobalSettings
{
    public class CUOMSettings
    {
        #region public strings
        
        /// <summary>
        /// Read only by CreateUOMRegistry, which converts it with Convert.ToInt16. Null gives 0 and
        /// so the pnl7400 defaults, while a non-numeric string throws FormatException out of that
        /// method.
        /// </summary>
        public static string UOM_PanelType_ID;
        public static string UOM_Panel_Name;
        public static string UOM_Panel_InitString;
        public static string UOM_Panel_ResetString;
        /// <summary>
        /// Relative to HKEY_LOCAL_MACHINE; every method in this class opens keys under that root.
        /// </summary>
        public const string UOM_REGISTRY_KEY = @"SOFTWARE\Ixdalin\RPS\UOM";
        public const string UON_REGISTRY_KEY = @"SOFTWARE\Ixdalin\RPS\UON";
        public const string UOM_COM_PORT_REGISTRY_STRING = "Commport";
        public const string UOM_PANELTYPEID_REGISTRY_STRING = "PaneltypeidUOM";
        public const string UON_PANELTYPEID_REGISTRY_STRING = "PaneltypeidUON";
        public const string UOM_PANELNAME_REGISTRY_STRING = "Panelname";
        public const string UOM_RESETSTRING_REGISTRY_STRING = "Resetstring";
        public const string UON_NETWORKPORT_REGISTRY_STRING = "NetworkPort";
        public const string UOM_INITSTRING_REGISTRY_STRING = "Initstring";
        /// <summary>
        /// Of the Defaultpanelsettings names, CreateUOMRegistry seeds only this one and the EZ
        /// variant; it does not seed the GV3, GV4, US1B and US1A values.
        /// </summary>
        public const string UOM_DEFALUTSETTING_REGISTRY_STRING = "Defaultpanelsettings";
        public const string UOM_DEFALUTSETTINGEZ_REGISTRY_STRING = "DefaultpanelsettingsEZ";
        public const string UOM_DEFALUTSETTINGGV3_REGISTRY_STRING = "DefaultpanelsettingsGV3";
        public const string UOM_DEFALUTSETTINGGV4_REGISTRY_STRING = "DefaultpanelsettingsGV4";
        public const string UOM_DEFALUTSETTINGUS1B_REGISTRY_STRING = "DefaultpanelsettingsUS1B";
        public const string UOM_DEFALUTSETTINGUS1A_REGISTRY_STRING = "DefaultpanelsettingsUS1A";
        public const string UOM_UON_RINGCOUNT = "RingCount";
        public const string UOM_UON_MINUTESPACING = "MinuteSpacing";
        public const string UOM_UON_STARTTIME = "StartTime";
        public const string UOM_UON_STOPTIME = "StopTime";
        public const string UOM_UON_FREQUENCY = "Frequency";
        public const string UOM_UON_METHOD = "Method";
        public const string UOM_UON_DAYOFTHEWEEK = "DayOfTheWeek";
        public const string UOM_UON_DAYOFTHEMONTH = "DayOfTheMonth";
        public const string UOM_UON_PHONE_IP = "Phone/IP";
        public const string UOM_SERVICESTATE_REGISTRY_STRING = "Servicestate";
        public const string UOM_OPERATINGMODE_REGISTRY_STRING = "Operatingmode";
        public const string UOM_RINGCOUNT_REGISTRY_STRING = "Ringcount";
        /// <summary>
        /// CreateUOMRegistry seeds this base adjustment with "0" but not the GV3, GV4 and US1B
        /// variants below.
        /// </summary>
        public const string UOM_PANELTIMEADJUSTMENT_REGISTRY_STRING = "PanelTimeAdjustment";
        
        
        public const string UOM_PANELTIMEADJUSTMENTGV3_REGISTRY_STRING = "PanelTimeAdjustmentGV3";
        public const string UOM_PANELTIMEADJUSTMENTGV4_REGISTRY_STRING = "PanelTimeAdjustmentGV4";
        public const string UOM_PANELTIMEADJUSTMENTUS1B_REGISTRY_STRING = "PanelTimeAdjustmentUS1B";
        public const string UOM_HISTORYSTARTTIME_REGISTRY_STRING = "HistoryStartTime";
        public const string UOM_HISTORYSTOPTIME_REGISTRY_STRING = "HistoryStopTime";
        public const string UOM_HISTORYDAY_REGISTRY_STRING = "HistoryDay";
        public const string UOM_HISTORYTIMESPACING_REGISTRY_STRING = "HistoryTimeSpacing";

        /// <summary>
        /// CreateUOMRegistry writes both the 7400 and the EzSeries reset/init pairs on every first
        /// run, whichever panel type it chose for the generic pair.
        /// </summary>
        public const string UOM_7400_RESETSTRING_REGISTRY_STRING = "7400Resetstring";
        public const string UOM_7400_INITSTRING_REGISTRY_STRING = "7400Initstring";

        public const string UOM_EzSeries_RESETSTRING_REGISTRY_STRING = "EzSeriesResetstring";
        public const string UOM_EzSeries_INITSTRING_REGISTRY_STRING = "EzSeriesInitstring";

        #endregion


        #region public variables
        public static bool bShowUOM = false;
        #endregion
        #region private functions

        public CUOMSettings()
        {
        }
                
        /// <summary>
        /// Does nothing when the UOM key already exists, so existing settings are never
        /// overwritten; only a run with no key present seeds defaults. Writing under
        /// HKEY_LOCAL_MACHINE needs sufficient rights, otherwise the registry calls throw.
        /// </summary>
        public static void CreateUOMRegistry()
        {
            RegistryKey UOMRegKey = Registry.LocalMachine.OpenSubKey(UOM_REGISTRY_KEY, true);
            if(UOMRegKey == null)
            {
                // The key returned by CreateSubKey is discarded and the key is reopened writable,
                // so UOMRegKey is the handle used for all the writes below.
                Registry.LocalMachine.CreateSubKey(UOM_REGISTRY_KEY);
                UOMRegKey = Registry.LocalMachine.OpenSubKey(UOM_REGISTRY_KEY, true);

                // Example: a UOM_PanelType_ID holding the pnlEZ300 enum number picks the EZ
                // branch; any other number, or null converted to 0, falls to the pnl7400 branch.
                short nPanelTypeID = Convert.ToInt16(UOM_PanelType_ID);
                if (nPanelTypeID == (short)PanelTypes.pnlEZ300)
                {
                    // The panel type is stored as the enum name, such as "pnlEZ300", not as its
                    // number, even though the input field held a number.
                    UOMRegKey.SetValue(UOM_PANELTYPEID_REGISTRY_STRING, PanelTypes.pnlEZ300.ToString());
                    UOMRegKey.SetValue(UOM_PANELNAME_REGISTRY_STRING, "Easy Series V2+");
                    UOMRegKey.SetValue(UOM_RESETSTRING_REGISTRY_STRING, "AT&F");
                    UOMRegKey.SetValue(UOM_INITSTRING_REGISTRY_STRING, "ATE0X1S7=255S11=200S10=255");
                }
                else
                {
                    UOMRegKey.SetValue(UOM_PANELTYPEID_REGISTRY_STRING, PanelTypes.pnl7400.ToString());
                    UOMRegKey.SetValue(UOM_PANELNAME_REGISTRY_STRING, "DS7400XiV4-EXP");
                    UOMRegKey.SetValue(UOM_RESETSTRING_REGISTRY_STRING, "AT&F");
                    UOMRegKey.SetValue(UOM_INITSTRING_REGISTRY_STRING, "AT&C1&D2B16N0X0&Q0S7=255S37=3S10=255");
                }
                // From here on the seeded values are the same for both panel types.
                UOMRegKey.SetValue(UOM_COM_PORT_REGISTRY_STRING,"-1");                
                UOMRegKey.SetValue(UOM_DEFALUTSETTING_REGISTRY_STRING,"0");
                UOMRegKey.SetValue(UOM_DEFALUTSETTINGEZ_REGISTRY_STRING, "0");
                UOMRegKey.SetValue(UOM_SERVICESTATE_REGISTRY_STRING,"0");
                UOMRegKey.SetValue(UOM_OPERATINGMODE_REGISTRY_STRING,"1");
                UOMRegKey.SetValue(UOM_RINGCOUNT_REGISTRY_STRING,"3");
                UOMRegKey.SetValue(UOM_PANELTIMEADJUSTMENT_REGISTRY_STRING,"0");
                UOMRegKey.SetValue(UOM_HISTORYSTARTTIME_REGISTRY_STRING, "22:00");
                UOMRegKey.SetValue(UOM_HISTORYSTOPTIME_REGISTRY_STRING, "06:00");
                UOMRegKey.SetValue(UOM_HISTORYDAY_REGISTRY_STRING, "0");
                UOMRegKey.SetValue(UOM_HISTORYTIMESPACING_REGISTRY_STRING, "1");
                UOMRegKey.SetValue(UOM_7400_RESETSTRING_REGISTRY_STRING, "AT&F");
                UOMRegKey.SetValue(UOM_7400_INITSTRING_REGISTRY_STRING, "AT&C1&D2B16N0X0&Q0S7=255S37=3S10=255");

                UOMRegKey.SetValue(UOM_EzSeries_RESETSTRING_REGISTRY_STRING, "AT&F");
                UOMRegKey.SetValue(UOM_EzSeries_INITSTRING_REGISTRY_STRING, "ATE0X1S7=255S11=200S10=255");
            }

        }

        /// <summary>
        /// Creates the UOM key when it is missing, then writes sRegValue as a string value,
        /// replacing any earlier value of that name whatever its type.
        /// </summary>
        public static void WriteInUOMRegistry(string sKey , string sRegValue) 
        {
            RegistryKey UOMRegKey = Registry.LocalMachine.OpenSubKey(UOM_REGISTRY_KEY, true);
            if ( UOMRegKey == null )
            {
                UOMRegKey = Registry.LocalMachine.CreateSubKey(UOM_REGISTRY_KEY);
            }
            if ( UOMRegKey != null )
            {
                UOMRegKey.SetValue(sKey,sRegValue);
            }
        }

        /// <summary>
        /// A missing key gives "", but a missing value under an existing key gives null, because
        /// GetValue returns null and the cast keeps it. A non-string value such as a DWORD makes
        /// the cast throw.
        /// </summary>
        public static string ReadInUOMRegistry(string sKey)
        {
            RegistryKey UOMRegKey = Registry.LocalMachine.OpenSubKey(UOM_REGISTRY_KEY);
            if (UOMRegKey != null)
            {
                return (string)UOMRegKey.GetValue(sKey);
            }
            return "";
        }
        
        /// <summary>
        /// Unlike the one-argument overload, a missing key and a missing value both give
        /// sDefaultValue. Any stored type is turned into text with ToString, so a DWORD of 3 reads
        /// as "3".
        /// </summary>
        public static string ReadInUOMRegistry(string sKey, string sDefaultValue)
        {
            RegistryKey UOMRegKey;
            object tempObj = null;
            UOMRegKey = Registry.LocalMachine.OpenSubKey(UOM_REGISTRY_KEY);
            if (UOMRegKey != null)
            {
                 tempObj = UOMRegKey.GetValue(sKey);
            }

            if (tempObj == null)
            {
                return sDefaultValue;
            }
            return tempObj.ToString();
        }

        /// <summary>
        /// Works like WriteInUOMRegistry, but for any subkey path below HKEY_LOCAL_MACHINE, such as
        /// UON_REGISTRY_KEY.
        /// </summary>
        public static void WriteRegistry(string sSubKey, string sKey, string sRegValue)
        {
            RegistryKey UOMRegKey = Registry.LocalMachine.OpenSubKey(sSubKey, true);
            if (UOMRegKey == null)
            {
                UOMRegKey = Registry.LocalMachine.CreateSubKey(sSubKey);
            }
            if (UOMRegKey != null)
            {
                UOMRegKey.SetValue(sKey, sRegValue);
            }            
        }

        /// <summary>
        /// Shares the null-versus-empty behaviour of the one-argument ReadInUOMRegistry: "" for a
        /// missing subkey and null for a missing value.
        /// </summary>
        public static string ReadRegistry(string sSubKey, string sKey)
        {
            RegistryKey UOMRegKey = Registry.LocalMachine.OpenSubKey(sSubKey);
            if (UOMRegKey != null)
            {
                return (string)UOMRegKey.GetValue(sKey);
            }
            return "";
        }
        #endregion
    }
}
