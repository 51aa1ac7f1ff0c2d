/*
 * Panel fields for an update, with hasValidLicense as a bool, unlike JSONPanelDetail.
 */
namespace RPSCloud.JSONObjects
{
	public class JSONPanelUpdate
	{
		public string friendlyName { get; set; }

		public bool hasValidLicense { get; set; }

		public string accountNumber { get; set; }

		public string destination { get; set; }
	}
}
