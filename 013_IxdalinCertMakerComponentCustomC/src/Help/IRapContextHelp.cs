/*
 * Holds one settable help callback per wizard page; the wizard view model picks which one to
 * invoke from the current page.
 */
namespace Ixdalin.CertMakerComponent.CustomControl.Help
{
    using System;

    public interface IRapContextHelp
    {
        Action ConnectionTypePageHelp { get; set; }

        Action UsersSelectionPageHelp { get; set; }

        Action ActiveDatesPageHelp { get; set; }

        Action SummaryPageHelp { get; set; }
    }
}
