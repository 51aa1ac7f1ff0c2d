/*
 * Price plan parsed from a service plan name; PlanID defaults to "0".
 */
namespace RPSCellular
{
    public class CellularDataPlan
    {
        public string Name;
        public string SimpleName;
        public string PlanID = "0";
        public int DataPlanMax;
        public int SMSMax;
        public Cellular.RadioTech PlanType;
    }
}
