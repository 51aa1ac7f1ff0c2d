/*
 * Panel record read from the service. hasValidLicense and connected are strings, so callers parse
 * them with Convert.ToBoolean or compare text.
 */
namespace RPSCloud.JSONObjects
{
	public class JSONPanelDetail
	{
		public string panelID { get; set; }

		public string friendlyName { get; set; }

		public string accountNumber { get; set; }

		public string destination { get; set; }

		public string hasValidLicense { get; set; }

		public string connected { get; set; }

		public string expirationDate { get; set; }
	}
}
