namespace RPSCloud.JSONObjects
{
	/// <summary>
	/// Reply of protocol_support: State is SUPPORTED, UNSUPPORTED or DEPRECATED.
	/// </summary>
	public class CBSProtocolSupported
	{
		public string State { get; set; }
	}
}
