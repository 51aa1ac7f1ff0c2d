/*
 * Wraps a single relayAddress string as its own object.
 */
namespace RPSCloud.JSONObjects
{
	public class JSONRelayAddress
	{
		public string relayAddress { get; set; }
	}
}
