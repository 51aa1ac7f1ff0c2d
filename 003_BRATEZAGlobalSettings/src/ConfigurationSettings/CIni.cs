using System;
using System.IO;
using BRATEZA.GlobalSettings;

namespace BRATEZA.ConfigurationSettings
{
    /// <summary>
    /// Reads an INI file ([Section] lines, then Key=Value lines). A bare file name, such as
    /// "RPS.sys", is looked for in the install folder.
    /// </summary>
    public class CIni
    {
        private readonly string m_sPath;

        public CIni(string sFileName)
        {
            m_sPath = Path.IsPathRooted(sFileName) ? sFileName : CGlobalSettings.GetFolderValue(FolderType.InstallPath) + "\\" + sFileName;
        }

        /// <summary>
        /// The value of sKey in sSection, "" when the file, the section or the key is missing.
        /// </summary>
        public string IniReadValue(string sSection, string sKey)
        {
            if (!File.Exists(m_sPath))
            {
                return "";
            }
            bool bInSection = false;
            foreach (string sLine in File.ReadAllLines(m_sPath))
            {
                string sText = sLine.Trim();
                if (sText.StartsWith("[") && sText.EndsWith("]"))
                {
                    bInSection = string.Equals(sText.Substring(1, sText.Length - 2).Trim(), sSection, StringComparison.OrdinalIgnoreCase);
                }
                else if (bInSection && sText.Contains("=") && string.Equals(sText.Substring(0, sText.IndexOf('=')).Trim(), sKey, StringComparison.OrdinalIgnoreCase))
                {
                    return sText.Substring(sText.IndexOf('=') + 1).Trim();
                }
            }
            return "";
        }
    }
}
