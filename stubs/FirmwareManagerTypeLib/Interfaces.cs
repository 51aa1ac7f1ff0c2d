// Stand-in for FirmwareManagerTypeLib, the main application's type library of the firmware update:
// ICommUtility, the application's link to the connected panel, and IFirmwareUpdate, which the
// firmware wizard implements and the link reports to (UpdateStatus). Only the members 004 calls.
using System.Collections;

namespace FirmwareManagerTypeLib
{
    public interface IFirmwareUpdate
    {
        /// <summary>
        /// What a notification answers: each request of ICommUtility is answered by one (by one per
        /// packet for sendPayload, by progress then PanelComplete for ApplyModuleFirmware).
        /// </summary>
        public enum NotifyStatus
        {
            checkPanelStatus,
            checkAreaStatus,
            checkPanelSync,
            CompareCRC,
            SendPayload,
            checkOnSiteAuth,
            isModuleConfigured,
            ModuleUpdateProgress,
            PanelComplete,
        }

        bool UpdateStatus(NotifyStatus NotifyStatus, string Message, ref bool[] Result, ref int ResultValue);
        bool abortFirmwareUpdate(int errNo);
        object init(ICommUtility CommUtilObj);
        bool showWizard();
    }

    public interface ICommUtility
    {
        void setWizardObject(IFirmwareUpdate wizard);
        object getPanelType();
        string getPanelRevision();
        string getHardwareRevision();
        void getPanelStatus();
        void getAreaStatus();
        void ReqOnsiteAuth();
        void IsOnsiteAuthGranted();
        void checkPanelSync();
        void IsModuleConfigured(ArrayList details);
        void sendPayload(int offset, ref byte[] payload);
        void compareCRC(int length);
        void ApplyModuleFirmware();
        void rebootPanel(bool reconnect);
        void cancelOperation();
        void DisconnectForModuleUpdate();
        void WriteToActivity(string activity);
        void reconnectToPanel();
        void DisconnectFromPanel();
        void ReloadAfterAutoUpgrdae(bool upgraded);
    }
}
