/*
 * Builds and drives a four-page certificate wizard. The constructor asks the builder for panel
 * details and users, then fills Pages with view models for connections, users (one of two kinds,
 * chosen by whether the panel supports remote enabling), date range and summary, and subscribes to
 * BuildCertificateMessage. On that message the choices are read back from the page view models,
 * the builder creates the certificate, it is saved under the configured certificate folder, and
 * the outcome is written to the summary page. F1 invokes help for the current page through the
 * IoC-registered IRapContextHelp. Cleanup removes the IoC registrations and the message
 * subscription.
 */
namespace Ixdalin.CertMakerComponent.CustomControl.ViewModel
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows.Controls;

    using AvalonWizard;
    using AvalonWizard.Mvvm;

    using Ixdalin.CertMakerComponent.Api;
    using Ixdalin.CertMakerComponent.Api.Exceptions;
    using Ixdalin.CertMakerComponent.CustomControl.Help;
    using Ixdalin.CertMakerComponent.CustomControl.Messages;
    using Ixdalin.CertMakerComponent.CustomControl.Model;
    using Ixdalin.CertMakerComponent.CustomControl.Properties;
    using Ixdalin.Core.Enumerations;

    using GalaSoft.MvvmLight;
    using GalaSoft.MvvmLight.Command;
    using GalaSoft.MvvmLight.Ioc;
    using GalaSoft.MvvmLight.Messaging;

    using ServiceStack;
    using ServiceStack.Logging;
    using ServiceStack.Text;

    public class WizardViewModel : ViewModelBase
    {
        /// <summary>
        /// Static logger named after the declaring type, shared by every instance.
        /// </summary>
        static readonly ILog Log = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType);

        /// <summary>
        /// Constructor arguments kept so HandleBuildCertificateMessage can rebuild the request
        /// later; _applicationId holds the certificateType argument.
        /// </summary>
        private readonly object _panelId;
        private readonly string _applicationId;
        private readonly Mode2ConnectionUsers _mode2ConnectionUser;

        /// <summary>
        /// New per instance and written to the log in the constructor and the build handler, so log
        /// lines can be matched to one view model.
        /// </summary>
        public readonly Guid VmGuid = Guid.NewGuid();

        public RelayCommand F1ExecuteCommand { get; private set; }

        private AvalonWizard.WizardStyle _selectedStyle;
        private IWizardController wizardController;
        private readonly IBuilder _builder;
        private readonly string _panelName;
        /// <summary>
        /// After a successful constructor exactly one of _rapUsers and _rapPanelEnabledUsers is
        /// set; if panel lookup fails, only _rapSummary is set.
        /// </summary>
        private readonly RapConnectionsViewModel _rapConnections;
        private readonly RapUsersViewModel _rapUsers;
        private readonly RapPanelEnabledUsersViewModel _rapPanelEnabledUsers;
        private readonly RapDateRangeViewModel _rapDateRange;
        private readonly RapSummaryViewModel _rapSummary;

        /// <summary>
        /// If the builder throws EntityNotFoundException, the wizard holds only a summary page
        /// showing the inner exception message, and no build subscription is made.
        /// </summary>
        public WizardViewModel(IBuilder builder, object panelId, string certificateType, Mode2ConnectionUsers mode2ConnectionUser)
        {
            _builder = builder;
            _panelId = panelId;
            _applicationId = certificateType;
            _mode2ConnectionUser = mode2ConnectionUser;

            Log.Info("Ctor WizardViewModel panelID:{0},application:{1},mode2User:{2}".Fmt(panelId, certificateType, mode2ConnectionUser));
            Log.Info("Wizard View Model Instance: {0}".Fmt(VmGuid));

            // hook up Context Help button
            F1ExecuteCommand = new RelayCommand(ShowWizardPageHelp);

            // Created before the try so the catch block can still add a summary page; each page
            // view model gets this same list.
            Pages = new List<object>();

            try
            {
                // Goes through the setter, so change notification is raised.
                SelectedStyle = WizardStyle.Aero;

                // Request Panel Details
                var panelDetail = builder.GetPanelDetail(panelId, mode2ConnectionUser);
                Log.Info("Panel Detail for PanelId:{0}".Fmt(panelDetail.Dump()));

                // Requests Users For Selected Panel
                var panelUsers = builder.GetPanelUsers(panelId);

                // Kept for the summary shown after a build.
                _panelName = panelDetail.PanelName;
                
                // First Page: Connection Types
                _rapConnections = new RapConnectionsViewModel(panelDetail.Connections, Pages);
                Pages.Add(_rapConnections);

                // Panels that support remote enabling get a read-only list of already enabled
                // users; others get a selection page built from every panel user.
                if (panelDetail.SupportsRemoteEnableUserOnPanel)
                {
                    // Second Page: Show existing remote access enabled Users on the Panel
                    var panelEnabledUsers = panelUsers.Where(u => u.RemoteAccessEnabled == true).OrderBy(y => y.UserIndex).ToList();

                    _rapPanelEnabledUsers = new RapPanelEnabledUsersViewModel(panelEnabledUsers, Pages);
                    Pages.Add(_rapPanelEnabledUsers);
                }
                else
                {
                    // Second Page: Users Selection based on Available User Info
                    _rapUsers = new RapUsersViewModel(panelUsers, Pages);
                    Pages.Add(_rapUsers);
                }

                // Third Page: Active Date Range
                _rapDateRange = new RapDateRangeViewModel(Pages);
                Pages.Add(_rapDateRange);

                // Fourth Page: Summary
                _rapSummary = new RapSummaryViewModel(Pages);
                Pages.Add(_rapSummary);

                // Registered last, only after every page exists, because the handler reads
                // _rapConnections, _rapDateRange and _rapSummary.
                Messenger.Default.Register<BuildCertificateMessage>(this, HandleBuildCertificateMessage);
            }
            catch (EntityNotFoundException ex)
            {
                // A fresh summary page replaces whatever pages were added before the failure,
                // since Pages may already hold some.
                _rapSummary = new RapSummaryViewModel(Pages);
                Pages.Add(_rapSummary);

                _rapSummary.CertificateSummaryInfo = new CertificateSummaryInfo
                    {
                        IsBuildError = true,
                        BuildErrorsMessage = ex.InnerException.Message
                    };

            }
        }

        /// <summary>
        /// Resolves the help callbacks at press time and picks one by the type of the current
        /// page's content; an unmatched type does nothing. ProfileWizard must already be set, which
        /// the window does after InitializeComponent.
        /// </summary>
        private void ShowWizardPageHelp()
        {
            var help = SimpleIoc.Default.GetInstance<IRapContextHelp>();

            // The current page's Content is the page view model, so its runtime type identifies
            // the page.
            var pageType = ((ContentControl)ProfileWizard.CurrentPage.Wizard.CurrentPage).Content.GetType();
            if(pageType == typeof(RapConnectionsViewModel))
            {
                Log.Info("Rap Context Sensitive Help - connection types wizard page");
                help.ConnectionTypePageHelp();
            }
            else if(pageType == typeof(RapUsersViewModel) || pageType == typeof(RapPanelEnabledUsersViewModel))
            {
                Log.Info("Rap Context Sensitive Help - users wizard page");
                help.UsersSelectionPageHelp();
            }
            else if(pageType == typeof(RapDateRangeViewModel))
            {
                Log.Info("Rap Context Sensitive Help - active date range wizard page");
                help.ActiveDatesPageHelp();
            }
            else if(pageType == typeof(RapSummaryViewModel))
            {
                Log.Info("Rap Context Sensitive Help - summary wizard page");
                help.SummaryPageHelp();
            }
        }

        #region Properties

        /// <summary>
        /// Assigned by the window after its XAML is loaded; ShowWizardPageHelp reads the current
        /// page through it.
        /// </summary>
        public Wizard ProfileWizard { get; set; }

        /// <summary>
        /// Page view models in the order the constructor adds them.
        /// </summary>
        public IList<object> Pages { get; private set; }

        /// <summary>
        /// Raises PropertyChanged only when the value actually changes.
        /// </summary>
        public WizardStyle SelectedStyle
        {
            get
            {
                return _selectedStyle;
            }

            set
            {
                if (_selectedStyle != value)
                {
                    _selectedStyle = value;
                    RaisePropertyChanged("SelectedStyle");
                }
            }
        }

        public IWizardController WizardController
        {
            get
            {
                return wizardController;
            }
        }

        public IList<WizardStyle> WizardStyles
        {
            get;
            set;
        }

        #endregion

        /// <summary>
        /// buildError starts true and is cleared only after both creation and saving succeed. The
        /// finally block always replaces the summary, so every failure, caught or not, still
        /// reaches the summary page with the parameters that were attempted.
        /// </summary>
        public void HandleBuildCertificateMessage(BuildCertificateMessage obj)
        {
            var buildError = true;
            var buildErrorMessage = string.Empty;

            var certificatePanelid = this._panelId;

            var certificateParameters = new CertificateParameters()
                {
                    CertificateType = _applicationId,
                    Mode2ConnectionUser = _mode2ConnectionUser,
                    EffectiveDate = _rapDateRange.EffectiveDate,
                    ExpirationDate = _rapDateRange.ExpirationDate,
                    EnableCloudConnection = _rapConnections.IsCloudConnectionEnabled,
                    EnableNetworkConnection = _rapConnections.IsNetworkConnectionEnabled,
                    EnableWylessConnection = _rapConnections.IsWylessConnectionEnabled,
                };

            // Null means the panel-enabled-users page was used, so AuthorizedPanelUsers is left
            // unset and only selected items from the selection page are sent.
            if (_rapUsers != null) // ie not panel users mode
            {
                certificateParameters.AuthorizedPanelUsers = _rapUsers.PotentialUsersList.GetSelectedItems().ToList();    
            }
            
            try
            {
                // Order matters: the name comes from the builder's response, and saving needs both
                // the certificate and that name.
                CertificateResponse response = _builder.CreateCertificate(certificatePanelid, certificateParameters);
                var namer = new CertificateNamer(response);
                string certificateName = namer.GenerateCertificateName();
                
                Console.WriteLine("Handle Message guid: {0} name:{1}", VmGuid, certificateName);

                // CertificateFolder is filled by the wizard window's folder setup when the window
                // is built.
                var persister = new CertificateFilePersister(Settings.Default.CertificateFolder);
                persister.SaveCertificate(response.Certificate, certificateName);

                buildError = false;
            }
            catch (CreateCertificateException ex)
            {
                // A missing entity is turned into a message by its type; any other inner cause
                // supplies its own message.
                if (ex.InnerException is EntityNotFoundException)
                {
                    var entityEx = ex.InnerException as EntityNotFoundException;
                
                    if(entityEx.EntityType == typeof(DealerInfo))
                    {
                        buildErrorMessage = "No Dealer information found";
                    }
                    else if (entityEx.EntityType == typeof (PanelSummary))
                    {
                        // For panel id 42 this gives "Panel not found for ID=42. ".
                        buildErrorMessage = "Panel not found for ID={0}. ".Fmt(_panelId);
                    }
                    else
                    {
                        buildErrorMessage = "entity not found" + entityEx.StackTrace;
                    }
                }
                else
                {
                    buildErrorMessage = ex.InnerException.Message;
                }

                Log.Error(buildErrorMessage, ex);
            }
            catch (PersistCertificateException ex)
            {
                // Saving failures add a hint that another program may hold the file open.
                buildErrorMessage = ex.InnerException.Message + Environment.NewLine + Environment.NewLine + "Please close all applications that might currently access this file.  Another application can lock this file, such as when you attach the file to a web email client and the client remains open.";

                Log.Error("Error saving profile", ex);
            }
            finally
            {
                // Runs on success and failure alike; with buildError false, the message stays
                // empty.
                var summaryModel = new CertificateSummaryInfo
                {
                    CertificateParameters = certificateParameters,
                    PanelAccountName = _panelName,
                    IsBuildError = buildError,
                    BuildErrorsMessage = buildErrorMessage,
                };
                
                // Replacing the summary object is what updates the summary page.
                _rapSummary.CertificateSummaryInfo = summaryModel;
            }
        }

        /// <summary>
        /// Removes the view model, resource manager and help registrations from the default
        /// SimpleIoc container, plus this instance's message subscription, so the next wizard
        /// window starts without them.
        /// </summary>
        public override void Cleanup()
        {
            Log.Info("Start WizardViewModel Cleanup: WizardWizardViewModel IsRegistered?: {0}".Fmt(SimpleIoc.Default.IsRegistered<WizardViewModel>()));
            // Unregister/release everything that was registered by the wizard window

            SimpleIoc.Default.Unregister<WizardViewModel>();

            SimpleIoc.Default.Unregister<IResourceManager>();
            Log.Info("End Wizard Window Cleanup: IResourceManager IsRegistered?: {0}".Fmt(SimpleIoc.Default.IsRegistered<IResourceManager>()));

            SimpleIoc.Default.Unregister<IRapContextHelp>();
            Log.Info("End Wizard Window Cleanup: IRapContextHelp IsRegistered?: {0}".Fmt(SimpleIoc.Default.IsRegistered<IRapContextHelp>()));

            Messenger.Default.Unregister<BuildCertificateMessage>(this);
            Log.Info("End Wizard Window Cleanup: WizardWizardViewModel IsRegistered?: {0}".Fmt(SimpleIoc.Default.IsRegistered<WizardViewModel>()));
            
            base.Cleanup();
        }
    }
}
