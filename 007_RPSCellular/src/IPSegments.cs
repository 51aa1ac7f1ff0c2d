/*
 * Network segment record copied field by field from the service's segment search.
 */
namespace RPSCellular
{
    public class IPSegments
    {
        public string IPSeg;
        public string Name;
        public string OperatorName;
        public string APN;
    }
}
