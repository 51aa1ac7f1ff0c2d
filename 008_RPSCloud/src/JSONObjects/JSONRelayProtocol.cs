/*
 * Wraps a single relayProtocol string as its own object.
 */
namespace RPSCloud.JSONObjects
{
	public class JSONRelayProtocol
	{
		public string relayProtocol { get; set; }
	}
}
