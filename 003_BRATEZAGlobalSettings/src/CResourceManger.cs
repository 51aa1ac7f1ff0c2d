namespace BRATEZA
{
    /// <summary>
    /// The user interface languages, by Windows language id (RPS.sys [Installation] LangId).
    /// </summary>
    public enum Languages
    {
        English = 1033,
    }

    /// <summary>
    /// The texts of the user interface in the chosen language. Every caller passes its English
    /// text; no other language's texts are installed, so that is the text given back.
    /// </summary>
    public class CResourceManger
    {
        private static CResourceManger m_oInstance = new CResourceManger();
        private static Languages m_eLanguage = Languages.English;

        public static void LanguageSupport(Languages eLanguage)
        {
            m_eLanguage = eLanguage;
        }

        public static CResourceManger GetInstance()
        {
            return m_oInstance;
        }

        public string GetResourceString(string sID, string sDefaultText)
        {
            return sDefaultText;
        }
    }
}
