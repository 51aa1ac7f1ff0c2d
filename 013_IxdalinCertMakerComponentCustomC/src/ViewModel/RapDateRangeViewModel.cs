/*
 * View model for the wizard page where the profile's effective and expiration dates are chosen.
 * The dates start at today and at the last second of 31 December 2035. Each date change
 * revalidates the page, sets AllowNext, and rewrites a notice message. The message shows either
 * the length of the validity span or the validation errors. The commit command broadcasts a
 * BuildCertificateMessage through the MVVM Light messenger to whoever listens for it.
 */
using System;
using System.Linq;
using Ixdalin.CertMakerComponent.Api;
using Ixdalin.CertMakerComponent.CustomControl.Messages;
using Ixdalin.CertMakerComponent.CustomControl.Support;
using Ixdalin.CertMakerComponent.CustomControl.Validators;
using FluentValidation;
using GalaSoft.MvvmLight.Command;
using GalaSoft.MvvmLight.Ioc;
using GalaSoft.MvvmLight.Messaging;

namespace Ixdalin.CertMakerComponent.CustomControl.ViewModel
{
    public class RapDateRangeViewModel : RapWizardPageViewModelBase
    {
        private DateTime _effectiveDate;
        private DateTime _expirationDate;
        private string _dateNoticeMessage;
        private CertificateParameters _certificateParameters;
        private IValidator _validator;

        public RapDateRangeViewModel(System.Collections.Generic.IList<object> pages) : base(pages)
        {
            Header = "Remote Access Profile Builder";

            ShowNext = true;
            ShowCancel = true;
            ShowBack = true;
            AllowCancel = true;
            AllowBack = true;

            // Committing only sends the message; this page does not build anything itself.
            CommitCommand = new RelayCommand(BuildCertificateCommand);

            _effectiveDate = DateTime.Now.Date;
            // The default expiration is 31 December 2035 at 23:59:59, the same end-of-day form the
            // ExpirationDate setter produces.
            _expirationDate = new DateTime(2035, 12, 31) + new TimeSpan(23, 59, 59);

            // Registered before the RefreshPage call below, which runs the first validation.
            SimpleIoc.Default.Register<IValidator<RapDateRangeViewModel>, DateRangeValidator>();
            // Sets AllowNext and the notice message before any edit, since the constructor never
            // assigns AllowNext directly.
            RefreshPage();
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

        private void BuildCertificateCommand()
        {
            Messenger.Default.Send(new BuildCertificateMessage());
        }

        public DateTime EffectiveDate
        {
            get { return _effectiveDate;}
            set
            {
                if (_effectiveDate == value)
                {
                    return;
                }
                _effectiveDate = value;
                NotifyOfPropertyChanged("EffectiveDate");
                RefreshPage();
            }
        }

        public DateTime ExpirationDate
        {
            get { return _expirationDate; }
            set
            {
                // The comparison uses the raw incoming value, while the stored value is
                // normalized. For example, with 2035-12-31 23:59:59 stored, setting 2035-12-31
                // 00:00 passes the guard, stores the same value again, and still notifies and
                // refreshes.
                if (_expirationDate == value)
                {
                    return;
                }
                var time = new TimeSpan(23, 59, 59);
                // Any time of day is discarded and replaced with 23:59:59, so the range runs to
                // the end of the chosen day.
                _expirationDate = value.Date + time;
                NotifyOfPropertyChanged("ExpirationDate");
                RefreshPage();
            }
        }

        public string DateNoticeMessage
        {
            get { return _dateNoticeMessage; }
            set
            {
                if (_dateNoticeMessage == value)
                {
                    return;
                }
                _dateNoticeMessage = value;
                NotifyOfPropertyChanged("DateNoticeMessage");
            }
        }

        /// <summary>
        /// Validates the whole view model, then either describes the span or lists the errors. Both
        /// date setters call it after every change.
        /// </summary>
        internal void RefreshPage()
        {
            var result = Validator.Validate(this);
            AllowNext = result.IsValid;

            if (result.IsValid)
            {
                DateSpan ds = new DateSpan();
                // The span text in the message comes from the DateSpan's string form after
                // DateDifference has run on the two dates.
                ds.DateDifference(_effectiveDate, _expirationDate, true);
                DateNoticeMessage = string.Format("Profile will be valid for\n{0}", ds);
            }

            else
            {
                // Each validation error message goes on its own line.
                DateNoticeMessage = string.Join(Environment.NewLine, result.Errors.Select(err => err.ErrorMessage).ToList());
            }
        }
    }
}
