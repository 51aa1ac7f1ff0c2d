/*
 * Holds relay protocol names and the enums the REST client reports. ConnectionStatus values run 0
 * to 10 in declared order, and CloudRestfulService maps them by name.
 */
namespace RPSCloud.Enums
{
	public class CBSEnums
	{
		public const string RelayProtocolRPS = "RPS";
		public const string RelayProtocolMode2 = "Mode2";

		public enum ConnectionStatus
		{
			Success,
			InvalidCredentials,
			InvalidProxy,
			InvalidURL,
			UnknownError,
			PanelAssigendToOtherCompany,
			NoFreeLicenseAvailable,
			RPSUserNotAuthorized,
			RPSRSCConflict,
			NoExistingAccount,
			UserIsNotActivated,
		}

		public enum ProtocolSupportEnum
		{
			Supported,
			Deprecated,
			Unsupported,
		}
	}
}
