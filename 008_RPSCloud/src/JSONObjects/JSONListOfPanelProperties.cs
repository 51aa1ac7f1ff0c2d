/*
 * Single flag, hasNext, carried as the properties of a JSONListOfPanels.
 */
namespace RPSCloud.JSONObjects
{
	public class JSONListOfPanelProperties
	{
		public bool hasNext { get; set; }
	}
}
