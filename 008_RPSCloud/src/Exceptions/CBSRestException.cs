/*
 * Exception carrying a failed REST call's HTTP status, connection status and description;
 * TestCloudConnection reads these to choose a status.
 */
namespace RPSCloud.Exceptions
{
	using System;
	using System.Net;
	using RPSCloud.Enums;

	[Serializable]
	public class CBSRestException : SystemException
	{
		public HttpStatusCode StatusCode { get; set; }

		public CBSEnums.ConnectionStatus ConnectionStatus { get; set; }

		public string StatusDescription { get; set; }

		public CBSRestException()
		{
		}
	}
}
