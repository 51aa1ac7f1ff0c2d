/*
 * Hosts the certificate wizard in a window. The constructor registers the view model, the resource
 * manager and the help callbacks in the default SimpleIoc container, resolves the view model as
 * its DataContext, makes sure the document folders exist, loads its XAML, and then hands the view
 * model the wizard control. Closing the window, finishing the wizard and a confirmed cancel all go
 * through Cleanup, which has the view model undo the registrations and then closes the window.
 * IxdalinResourceManager is the IResourceManager the constructor registers, a thin wrapper over a
 * .NET ResourceManager.
 */
namespace Ixdalin.CertMakerComponent.CustomControl
{
    using System;
    using System.IO;
    using System.Windows;

    using Ixdalin.CertMakerComponent.Api;
    using Ixdalin.CertMakerComponent.CustomControl.Help;
    using Ixdalin.CertMakerComponent.CustomControl.Properties;
    using Ixdalin.CertMakerComponent.CustomControl.ViewModel;
    using Ixdalin.Core.Enumerations;

    using GalaSoft.MvvmLight.Ioc;

    using ServiceStack;
    using ServiceStack.Logging;

    public partial class WizardWindow : Window
    {
        static readonly ILog Log = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType);

        #region Ctors

        /// <summary>
        /// Uses a new RapContextHelp when the caller supplies no help callbacks.
        /// </summary>
        public WizardWindow(IBuilder builder, object panelId, string certificateType, Mode2ConnectionUsers mode2ConnectionUser):this(builder, panelId, certificateType, mode2ConnectionUser, new RapContextHelp())
        {
        }

        public WizardWindow(IBuilder builder, object panelId, string certificateType, Mode2ConnectionUsers mode2ConnectionUser, RapContextHelp helpCallbacks)
        {
            Log.Info("Ctor WizardWindow, panelId:{0} certificateType:{1} mode2ConnectionUser:{2}".Fmt(panelId, certificateType, mode2ConnectionUser));

            // Register top level dependencies in the ioc container so they are accessible from any child controls
            SimpleIoc.Default.Register(() => new WizardViewModel(builder, panelId, certificateType, mode2ConnectionUser));
            // Resource strings come from the assembly that holds RapConnectionsViewModel.
            SimpleIoc.Default.Register<IResourceManager>(() => new IxdalinResourceManager("Ixdalin.CertMakerComponent.CustomControl.Properties.Resources", typeof(RapConnectionsViewModel).Assembly));           
            // Every resolution returns the same caller-supplied instance.
            SimpleIoc.Default.Register<IRapContextHelp>(() => helpCallbacks);

            // The first GetInstance runs the factory, and SimpleIoc caches the result, so child
            // controls that resolve WizardViewModel get this same instance.
            var wvm = SimpleIoc.Default.GetInstance<WizardViewModel>();
            Log.Info("WizardViewModel returned from Ioc:{0}".Fmt(wvm.VmGuid));

            this.DataContext = wvm;

            // Fills the folder settings before any certificate can be saved, since saving reads
            // CertificateFolder.
            InitializeDocumentsDirectory();
            InitializeComponent();
            
            // need to set the corresponding wizard control after all controls
            wvm.ProfileWizard = this.ProfileWizard;
        }
        #endregion

        #region Cleanup handlers for closing

        /// <summary>
        /// Runs Cleanup however the window is closed, including through the title bar.
        /// </summary>
        protected override void OnClosed(EventArgs e)
        {
            Cleanup();

            base.OnClosed(e);
        }

        /// <summary>
        /// Only a Yes answer cleans up and closes; No leaves the wizard open.
        /// </summary>
        void Wizard_OnCancelled(object sender, RoutedEventArgs e)
        {
            var result = MessageBox.Show(
                "Are you sure you want to cancel building the profile?",
                "Cancel Profile Wizard",
                MessageBoxButton.YesNo,
                MessageBoxImage.Question);

            if (result == MessageBoxResult.Yes)
            {
                Cleanup();    
            }
        }

        void Wizard_OnFinished(object sender, RoutedEventArgs e)
        {
            Cleanup();
        }
        #endregion


        /// <summary>
        /// For example, Documents\Ixdalin Security\Certificates. The settings are saved before the
        /// folders are created.
        /// </summary>
        private static void InitializeDocumentsDirectory()
        {
            // SpecialFolder.Personal is the user's Documents folder.
            Settings.Default.IxdalinAppFolder = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal), "Ixdalin Security");

            string dir = Path.Combine(Settings.Default.IxdalinAppFolder, "Certificates");
            Settings.Default.CertificateFolder = dir;

            // The paths are saved to settings even if the directories then fail to be created.
            Settings.Default.Save();

            // The parent folder is created first, then the certificate folder inside it.
            if (!Directory.Exists(Settings.Default.IxdalinAppFolder))
            {
                Directory.CreateDirectory(Settings.Default.IxdalinAppFolder);
            }
            if (!Directory.Exists(Settings.Default.CertificateFolder))
            {
                Directory.CreateDirectory(Settings.Default.CertificateFolder);
            }
        }

        /// <summary>
        /// Does nothing for the view model if DataContext is not a WizardViewModel, but still
        /// closes the window.
        /// </summary>
        private void Cleanup()
        {
            Log.Info("Start Wizard Window Cleanup");            

            // Cleanup ioc resources
            var wvm = this.DataContext as WizardViewModel;

            if (wvm != null)
            {
                Log.Info("WizardViewModel Cleanup required");
                wvm.Cleanup();
            }

            Log.Info("End Wizard Window Cleanup");
            this.Close();
        }
    }
    /// <summary>
    /// Looks up strings by key in a named resource set of a given assembly, using the current UI
    /// culture.
    /// </summary>
    public class IxdalinResourceManager : IResourceManager
    {
        private readonly System.Resources.ResourceManager _resourceManager;
       
        public IxdalinResourceManager(string resource, System.Reflection.Assembly assembly)
        {
            _resourceManager = new System.Resources.ResourceManager(resource, assembly);
        }

        /// <summary>
        /// Returns null when the key is not in the resource set.
        /// </summary>
        public string GetString(string key)
        {
            return _resourceManager.GetString(key);
        }
    }

}
