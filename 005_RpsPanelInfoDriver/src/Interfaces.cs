using System.Collections.Generic;
using Rps.PanelInfoDriver.RpsModel;

namespace Rps.PanelInfoDriver.Interfaces
{
    /// <summary>Reads one PIF format's fields from a panel's DAT image.</summary>
    public interface IPifDriver
    {
        string GetRpsPasscode(byte[] dat);
        string GetAutomationPasscode(byte[] dat);
        string GetApplicationPasscode(byte[] dat);
        string GetPanelUserName(byte[] dat, int userIndex);
        List<RpsPanelUser> GetPanelUsers(byte[] dat);
        List<RpsEntity> GetAreasText(byte[] dat);
        List<RpsEntity> GetDoorsText(byte[] dat);
        List<RpsEntity> GetOutputsText(byte[] dat);
        string GetPointText(int pointNumber, byte[] dat);
    }

    public interface IPifDriverFactory
    {
        IPifDriver Resolve(int productId, byte pifStructureVersion);
    }

    /// <summary>The RPS database as the driver reads it. A missing panel, summary or dealer is a NotFoundException.</summary>
    public interface IRpsRepository
    {
        string GetRpsVersion();
        List<RpsProduct> GetProducts(List<int> productIds);
        SecurityLevelSettings GetSecurityLevelSettings(int securityFunctionId);
        bool ValidateOperator(string username, string password, int securityLevel);
        List<RpsPanelSummary> GetPanelSummaries(List<int> productIds);
        RpsPanelSummary GetPanelSummary(object panelId, List<int> productIds);
        PanelInfo GetPanelInfo(object panelId);
        CloudWebServices GetCloudWebServices();
        RpsDealer GetDealer();
        void SaveDealer(RpsDealer dealer);
    }
}
