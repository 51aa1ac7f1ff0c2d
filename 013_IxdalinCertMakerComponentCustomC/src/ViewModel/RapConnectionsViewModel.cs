/*
 * View model for the wizard page that shows three connection kinds: network, cloud and Wyless. The
 * constructor reads each kind's panel support and readiness from a Connections object. It enables
 * a kind only when that kind is both supported and ready, and it keeps the missing-information
 * codes for each supported kind. Whenever a Ready or Enabled flag actually changes, its setter
 * raises notifications for itself and for the matching count string, then validates the whole
 * page. That validation sets AllowNext. The validator is created lazily on first use and then
 * cached for the life of the page.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using Ixdalin.CertMakerComponent.Api;
using Ixdalin.CertMakerComponent.Api.Enumerations;
using Ixdalin.CertMakerComponent.CustomControl.Support;
using Ixdalin.CertMakerComponent.CustomControl.Validators;
using FluentValidation;
using GalaSoft.MvvmLight.Ioc;
using ServiceStack.Logging;

namespace Ixdalin.CertMakerComponent.CustomControl.ViewModel
{
    /// <summary>
    /// Starts with Next disabled; only a validation pass run from a flag setter can turn it on.
    /// </summary>
    public class RapConnectionsViewModel : RapWizardPageViewModelBase
    {
        private static readonly ILog Log = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);
        /// <summary>
        /// Backing fields for the Ready and Enabled flags. Each setter compares against its field
        /// so that notifications and validation run only on a real change.
        /// </summary>
        private bool _isNetworkConnectionEnabled;
        private bool _isWylessConnectionEnabled;
        private bool _isCloudConnectionEnabled;
        private bool _isNetworkConnectionReady;
        private bool _isWylessConnectionReady;
        private bool _isCloudConnectionReady;
        /// <summary>
        /// Cached validator, filled on first access to Validator.
        /// </summary>
        private IValidator _validator;

        /// <summary>
        /// The pages list goes to the base class. The connections object supplies the initial flags
        /// and issue lists for all three kinds.
        /// </summary>
        public RapConnectionsViewModel(Connections connections, IList<object> pages) : base(pages)
        {
            Header = "Remote Access Profile Builder";

            // The validator registration comes before the flag assignments below. Any assignment
            // that changes a flag from its default false already runs validation.
            SimpleIoc.Default.Register<IValidator<RapConnectionsViewModel>, ConnectionsValidator>();

            ShowBack = false;
            ShowNext = true;
            ShowCancel = true;
            AllowNext = false;
            AllowCancel = true;

            IsNetworkConnectionSupported = connections.NetworkSupport.IsSupportedByPanel;
            IsNetworkConnectionReady = connections.NetworkSupport.HasRequiredInfomation;
            // A kind is enabled only when both of its flags are true. For example, supported true
            // with ready false gives enabled false.
            IsNetworkConnectionEnabled = IsNetworkConnectionSupported && IsNetworkConnectionReady;
            // Issues are stored only for kinds the panel supports. For an unsupported kind, the
            // issue list property stays null.
            if (connections.NetworkSupport.IsSupportedByPanel)
            {
                NetworkConnectionIssues = connections.NetworkSupport.MissingInformation;
            }

            IsCloudConnectionSupported = connections.CloudSupport.IsSupportedByPanel;
            IsCloudConnectionReady = connections.CloudSupport.HasRequiredInfomation;
            IsCloudConnectionEnabled = IsCloudConnectionSupported && IsCloudConnectionReady;
            if (connections.CloudSupport.IsSupportedByPanel)
            {
                CloudConnectionIssues = connections.CloudSupport.MissingInformation;
            }

            IsWylessConnectionSupported = connections.WylessSupport.IsSupportedByPanel;
            IsWylessConnectionReady = connections.WylessSupport.HasRequiredInfomation;
            IsWylessConnectionEnabled = IsWylessConnectionSupported && IsWylessConnectionReady;
            if (connections.WylessSupport.IsSupportedByPanel)
            {
                // The Wyless kind's missing information is exposed under the
                // CellularConnectionIssues name.
                CellularConnectionIssues = connections.WylessSupport.MissingInformation;
            }
        }

        /// <summary>
        /// Joins the missing-information codes of every supported kind, in network, cloud, Wyless
        /// order. Duplicates are kept. It returns an empty list when no kind is supported. It reads
        /// only the argument, not this view model's flags.
        /// </summary>
        public List<ErrorCodes> ConstructCertificateCreationIssues(Connections connections)
        {
            List<ErrorCodes> issues = new List<ErrorCodes>();

            if (connections.NetworkSupport.IsSupportedByPanel)
            {
                issues.AddRange(connections.NetworkSupport.MissingInformation);
            }

            if (connections.CloudSupport.IsSupportedByPanel)
            {
                issues.AddRange(connections.CloudSupport.MissingInformation);
            }

            if (connections.WylessSupport.IsSupportedByPanel)
            {
                issues.AddRange(connections.WylessSupport.MissingInformation);
            }

            return issues;
        }

        public List<ErrorCodes> NetworkConnectionIssues { get; set; }

        public List<ErrorCodes> CellularConnectionIssues { get; set; }

        public List<ErrorCodes> CloudConnectionIssues { get; set; }

        /// <summary>
        /// Built on first access from the runtime type of this instance and reused afterwards.
        /// Every later validation therefore uses the same validator object.
        /// </summary>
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
        /// Assigned only inside this class, in the constructor. Its setter raises no change
        /// notification.
        /// </summary>
        public bool IsNetworkConnectionSupported { get; private set; }

        public bool IsNetworkConnectionReady
        {
            get { return _isNetworkConnectionReady; }
            set
            {
                // The equality guard skips the notifications and the revalidation when the value
                // does not change.
                if (value != _isNetworkConnectionReady)
                {
                    _isNetworkConnectionReady = value;
                    NotifyOfPropertyChanged("IsNetworkConnectionReady");
                    // ReadyConnectionsCount is computed from the Ready flags, so it has to be
                    // re-announced whenever one of them changes.
                    NotifyOfPropertyChanged("ReadyConnectionsCount");
                    RefreshNavigationButtons();
                }
            }
        }

        public bool IsNetworkConnectionEnabled
        {
            get { return _isNetworkConnectionEnabled; }
            set
            {
                if (value != _isNetworkConnectionEnabled)
                {
                    _isNetworkConnectionEnabled = value;
                    NotifyOfPropertyChanged("IsNetworkConnectionEnabled");
                    NotifyOfPropertyChanged("EnabledConnectionsCount");
                    RefreshNavigationButtons();
                }
            }
        }

        /// <summary>
        /// Plain auto-property with a public setter. Changing it raises no notification and does
        /// not revalidate.
        /// </summary>
        public bool IsWylessConnectionSupported { get; set; }

        public bool IsWylessConnectionReady
        {
            get { return _isWylessConnectionReady; }
            set
            {
                if (value != _isWylessConnectionReady)
                {
                    _isWylessConnectionReady = value;
                    NotifyOfPropertyChanged("IsWylessConnectionReady");
                    NotifyOfPropertyChanged("ReadyConnectionsCount");
                    RefreshNavigationButtons();
                }
            }
        }

        public bool IsWylessConnectionEnabled
        {
            get { return _isWylessConnectionEnabled; }
            set
            {
                if (value != _isWylessConnectionEnabled)
                {
                    _isWylessConnectionEnabled = value;
                    // This setter and the cloud setters revalidate before raising notifications,
                    // while the network setters notify first. AllowNext is therefore already
                    // updated when these notifications fire.
                    RefreshNavigationButtons();
                    NotifyOfPropertyChanged("IsWylessConnectionEnabled");
                    NotifyOfPropertyChanged("EnabledConnectionsCount");
                }
            }
        }

        public bool IsCloudConnectionSupported { get; set; }

        public bool IsCloudConnectionReady
        {
            get { return _isCloudConnectionReady; }
            set
            {
                if (value != _isCloudConnectionReady)
                {
                    _isCloudConnectionReady = value;
                    RefreshNavigationButtons();
                    NotifyOfPropertyChanged("IsCloudConnectionReady");
                    NotifyOfPropertyChanged("ReadyConnectionsCount");
                }
            }
        }

        public bool IsCloudConnectionEnabled
        {
            get { return _isCloudConnectionEnabled; }
            set
            {
                if (value != _isCloudConnectionEnabled)
                {
                    _isCloudConnectionEnabled = value;
                    RefreshNavigationButtons();
                    NotifyOfPropertyChanged("IsCloudConnectionEnabled");
                    NotifyOfPropertyChanged("EnabledConnectionsCount");
                }
            }
        }

        /// <summary>
        /// Counts the true Supported flags and returns the result as invariant-culture text. For
        /// example, network and cloud supported with Wyless not supported gives "2".
        /// </summary>
        public string SupportedConnectionsCount
        {
            get
            {
                int count = SupportUtilities.CountTrue(IsNetworkConnectionSupported, IsCloudConnectionSupported, IsWylessConnectionSupported);
                return count.ToString(CultureInfo.InvariantCulture);
            }
        }

        public string ReadyConnectionsCount
        {
            get
            {
                int count = SupportUtilities.CountTrue(IsNetworkConnectionReady, IsCloudConnectionReady, IsWylessConnectionReady);
                return count.ToString(CultureInfo.InvariantCulture);
            }
        }

        public string EnabledConnectionsCount
        {
            get
            {
                int count = SupportUtilities.CountTrue(IsNetworkConnectionEnabled, IsCloudConnectionEnabled, IsWylessConnectionEnabled);
                return count.ToString(CultureInfo.InvariantCulture);
            }
        }

        /// <summary>
        /// Runs from every Ready or Enabled setter after a change. It sets AllowNext to the
        /// validity of the whole view model, so Next follows the current combination of flags.
        /// </summary>
        private void RefreshNavigationButtons()
        {
            var result = Validator.Validate(this);
            AllowNext = result.IsValid;
        }
    }
}
