/*
 * View model for the wizard page where the user picks which eligible users the profile covers. The
 * constructor builds both an observable copy of the users and a SelectionList over the same list.
 * Every property change on the SelectionList revalidates the page and sets AllowNext. The
 * select-all and unselect-all commands delegate to that SelectionList. Next starts disabled and
 * becomes available only when a selection change produces a valid result.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using Ixdalin.CertMakerComponent.Api;
using Ixdalin.CertMakerComponent.CustomControl.Support;
using Ixdalin.CertMakerComponent.CustomControl.Validators;
using FluentValidation;
using GalaSoft.MvvmLight.Command;
using GalaSoft.MvvmLight.Ioc;

namespace Ixdalin.CertMakerComponent.CustomControl.ViewModel
{
    public class RapUsersViewModel : RapWizardPageViewModelBase
    {
        public const string EligibleUsersPropertyName = "EligibleUsers";
        private ObservableCollection<User> _eligibleUsers;
        /// <summary>
        /// Holds the selection state. Its PropertyChanged event drives validation.
        /// </summary>
        private readonly SelectionList<User> _eligibleUsersSelectedList;
        private IValidator _validator;

        public RelayCommand SelectAllCommand { get; set; }

        public RelayCommand UnselectAllCommand { get; set; }

        public RapUsersViewModel(List<User> eligibleUsers, IList<object> pages) : base(pages)
        {
            Header = "Remote Access Profile Builder";

            // Registered before any validation can run, because validation happens only from the
            // selection-change handler.
            SimpleIoc.Default.Register<IValidator<RapUsersViewModel>, RemoteEnabledUsersValidator>();

            ShowNext = true;
            ShowCancel = true;
            ShowBack = true;
            AllowNext = false;
            AllowCancel = true;
            AllowBack = true;

            EligibleUsers = new ObservableCollection<User>(eligibleUsers);
            _eligibleUsersSelectedList = new SelectionList<User>(eligibleUsers);
            // Subscribing here means any selection change triggers revalidation.
            _eligibleUsersSelectedList.PropertyChanged += EligibleUsersListOnPropertyChanged;
            SelectAllCommand = new RelayCommand(SelectAllUsers);
            UnselectAllCommand = new RelayCommand(UnselectAllUsers);
        }

        private IValidator Validator
        {
            get
            {
                if (_validator == null)
                {
                    ValidatorFactory validatorFactory = new ValidatorFactory();
                    _validator = validatorFactory.GetValidator(GetType().UnderlyingSystemType);
                }

                return _validator;
            }
        }

        /// <summary>
        /// Ignores which property changed: every change validates the whole view model and sets
        /// AllowNext from the result.
        /// </summary>
        private void EligibleUsersListOnPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            var result = Validator.Validate(this);
            AllowNext = result.IsValid;
        }

        /// <summary>
        /// Reference-equality guard. Assigning the same instance raises no notification.
        /// </summary>
        public ObservableCollection<User> EligibleUsers
        {
            get
            {
                return _eligibleUsers;
            }
            set
            {
                if (_eligibleUsers == value)
                {
                    return;
                }

                _eligibleUsers = value;
                NotifyOfPropertyChanged(EligibleUsersPropertyName);
            }
        }

        public SelectionList<User> PotentialUsersList { get { return _eligibleUsersSelectedList; } }

        public void SelectAllUsers()
        {
            // Works on the same SelectionList the handler listens to. Validation therefore follows
            // whatever change notifications that list raises.
            PotentialUsersList.SelectAll();
        }

        public void UnselectAllUsers()
        {
            PotentialUsersList.UnselectAll();
        }
    }
}
