/*
 * View model for a wizard page that lists the panel-enabled users. Next, Back and Cancel are all
 * shown and allowed from the start, and this page runs no validation. The constructor copies the
 * given users into PanelEnabledUserList. EligibleUsers is a separate collection with change
 * notification, which the constructor does not set.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using Ixdalin.CertMakerComponent.Api;
using Ixdalin.CertMakerComponent.CustomControl.Support;

namespace Ixdalin.CertMakerComponent.CustomControl.ViewModel
{
    public class RapPanelEnabledUsersViewModel : RapWizardPageViewModelBase
    {
        /// <summary>
        /// The property name used for the EligibleUsers change notification, kept as a constant so
        /// the notification and bindings use the same string.
        /// </summary>
        public const string EligibleUsersPropertyName = "EligibleUsers";
        private ObservableCollection<User> _panelEnabledUsers;
        private readonly SelectionList<User> _eligibleUsersSelectedList;

        public RapPanelEnabledUsersViewModel(List<User> panelEnabledUsers, IList<object> pages) : base(pages)
        {
            Header = "Remote Access Profile Builder";

            ShowNext = true;
            ShowCancel = true;
            ShowBack = true;
            AllowNext = true;
            AllowCancel = true;
            AllowBack = true;

            // The ObservableCollection constructor copies the list, so later changes to the
            // caller's list are not reflected here.
            PanelEnabledUserList = new ObservableCollection<User>(panelEnabledUsers);
        }

        public ObservableCollection<User> PanelEnabledUserList { get; set; }

        public ObservableCollection<User> EligibleUsers
        {
            get
            {
                return _panelEnabledUsers;
            }
            set
            {
                // This is a reference comparison. Assigning the same collection instance raises no
                // notification.
                if (_panelEnabledUsers == value)
                {
                    return;
                }

                _panelEnabledUsers = value;
                NotifyOfPropertyChanged(EligibleUsersPropertyName);
            }
        }

        public SelectionList<User> PotentialUsersList
        {
            get { return _eligibleUsersSelectedList; }
        }
    }
}
