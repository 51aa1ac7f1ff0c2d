using System;

namespace BRATEZA.GlobalSettings
{
    /// <summary>
    /// Reports the errors the program carries on after: written to the error output.
    /// </summary>
    public class CErrorLog
    {
        private static CErrorLog m_oInstance = new CErrorLog();

        public static CErrorLog GetInstance()
        {
            return m_oInstance;
        }

        public void ShowMessage(Exception oException)
        {
            Console.Error.WriteLine("{0:u} {1}", DateTime.Now, oException);
        }
    }

    /// <summary>
    /// The kinds of activity lines the program writes to a panel's activity log.
    /// </summary>
    public enum eActivityTypesID
    {
        eRemoteFirmware,
    }
}
