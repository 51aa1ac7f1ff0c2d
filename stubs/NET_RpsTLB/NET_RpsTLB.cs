// Stand-in for NET_RpsTLB, the type library of the main program (ramvmain.exe): the report
// interface the host calls the report part through, and the PIF interface that a panel's PIF
// assembly implements. Only the members the parts call.
namespace NET_RpsTLB
{
    /// <summary>The host's report interface; the report part's clsReporter implements it.</summary>
    public abstract class IReports
    {
        public abstract void CallBack(ref object roObj);
        public abstract string PanelGUID { get; set; }
        public abstract object StartAccountNoteReport();
        public abstract object StartCompareReport(object voGrid);
        public abstract object StartListReport(object voGrid, string sListName);
        public abstract object StartPanelReport();
        public abstract object StartSystemNoteReport();
        public abstract object StartPRSCheckReport(string lblPanel);
    }

    /// <summary>The host's string interface (created, not called).</summary>
    public class IString
    {
    }

    /// <summary>
    /// A panel information file (PIF): loads a panel's data file and hands out the values stored
    /// in it. Implemented by the PIF assembly named in the panel type's PIFDefinition.
    /// </summary>
    public interface IPifDef
    {
        /// <summary>Loads the panel's data file; 0 when loaded.</summary>
        int LoadPIF(string file);
        int PanelType { get; set; }
        /// <summary>The values stored under a key in the loaded data file, or null.</summary>
        string[] GetValues(string key);
    }
}
