/*
 * Pairs a list of panel details with its hasNext properties object.
 */
namespace RPSCloud.JSONObjects
{
	using System.Collections.Generic;

	public class JSONListOfPanels
	{
		public JSONListOfPanelProperties properties { get; set; }

		public List<JSONPanelDetail> panels { get; set; }
	}
}
