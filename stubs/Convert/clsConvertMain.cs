// Stand-in for Convert.clsConvertMain, the COM class that converts a panel account's DAT file to
// another panel type ({0638B9B4-F416-4404-85CA-2B53A00B18B2}), made by its ProgId; and the panel
// type numbers it converts between.
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace Convert
{
    /// <summary>The panel types an account is converted from (B5512, B4512, B3512).</summary>
    public enum eModule
    {
        R5000FCC = 74,
        R5000CE = 75,
        R5000SS = 76,
    }

    /// <summary>The panel types they become (B5512_V2, B4512_V2, B3512_V2).</summary>
    public enum ePanelType
    {
        R5000FCC = 79,
        R5000CE = 80,
        R5000SS = 81,
    }

    [ComVisible(true)]
    [Guid("0638B9B4-F416-4404-85CA-2B53A00B18B2")]
    [ProgId("Convert.clsConvertMain")]
    public class clsConvertMain
    {
        /// <summary>
        /// Rewrites the account's DAT file as the new type's image (its PIF data file) with the
        /// account's programming over its start. False when either file is missing.
        /// </summary>
        public bool Convert(string sPifDatPath, string sAccountDatPath, short iOldPanelType, short iNewPanelType, string sPrefabFolder)
        {
            if (!File.Exists(sPifDatPath) || !File.Exists(sAccountDatPath))
            {
                Console.WriteLine("converter: {0} or {1} missing", sPifDatPath, sAccountDatPath);
                return false;
            }
            byte[] abImage = File.ReadAllBytes(sPifDatPath);
            byte[] abAccount = File.ReadAllBytes(sAccountDatPath);
            Array.Copy(abAccount, abImage, Math.Min(abAccount.Length, abImage.Length));
            File.WriteAllBytes(sAccountDatPath, abImage);
            Console.WriteLine("converter: account of panel type {0} converted to type {1} ({2} bytes)", iOldPanelType, iNewPanelType, abImage.Length);
            return true;
        }
    }
}
