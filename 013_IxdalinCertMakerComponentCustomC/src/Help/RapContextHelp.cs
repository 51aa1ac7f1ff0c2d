namespace Ixdalin.CertMakerComponent.CustomControl.Help
{
    using System;

    /// <summary>
    /// The host's help for each page. Until the host sets an action, that page's help does nothing.
    /// </summary>
    public class RapContextHelp : IRapContextHelp
    {
        public RapContextHelp()
        {
            ConnectionTypePageHelp = UsersSelectionPageHelp = ActiveDatesPageHelp = SummaryPageHelp = () => { };
        }

        public Action ConnectionTypePageHelp { get; set; }

        public Action UsersSelectionPageHelp { get; set; }

        public Action ActiveDatesPageHelp { get; set; }

        public Action SummaryPageHelp { get; set; }
    }
}
