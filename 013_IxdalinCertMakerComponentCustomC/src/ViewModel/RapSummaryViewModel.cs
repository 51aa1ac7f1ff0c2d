/*
 * View model for the final wizard page, which presents the result of the profile build. It offers
 * two actions: opening the certificate folder in Explorer, and starting an email draft through a
 * mailto URI. The commit command only writes a console line. The caller supplies
 * CertificateSummaryInfo. Both CreateEmail and PanelAccountName read through it, so it must be set
 * before either is used, or a null reference exception follows.
 */
using System;
using System.Diagnostics;
using System.Linq;
using System.Text;
using System.Windows.Input;
using Ixdalin.CertMakerComponent.Api;
using Ixdalin.CertMakerComponent.CustomControl.Messages;
using Ixdalin.CertMakerComponent.CustomControl.Model;
using Ixdalin.CertMakerComponent.CustomControl.Support;
using GalaSoft.MvvmLight.Command;
using GalaSoft.MvvmLight.Messaging;

namespace Ixdalin.CertMakerComponent.CustomControl.ViewModel
{
    public class RapSummaryViewModel : RapWizardPageViewModelBase
    {
        private CertificateSummaryInfo _certificateSummaryInfo;
        
        public RapSummaryViewModel(System.Collections.Generic.IList<object> pages) : base(pages) 
        {
            
            Header = "Remote Access Profile Builder";

            ShowNext = true;
            ShowCancel = false;
            ShowBack = true;
            // Marked as the finish page. Next is shown but not allowed, while Finish is allowed.
            IsFinishPage = true;
            AllowBack = true;
            AllowCancel = true;
            AllowNext = false;
            AllowFinish = true;

            CreateEmailCommand = new RelayCommand(CreateEmail);
            OpenLocationCommand = new RelayCommand(OpenFileLocation);
            CommitCommand = new RelayCommand(FinishWizard);
            InitializeCommand = new RelayCommand(OnPageStartUp);
            
        }

        public RelayCommand OpenLocationCommand { get; set; }

        public RelayCommand CreateEmailCommand { get; set; }

        private void OpenFileLocation()
        {
            var process = new ProcessStartInfo { FileName = "explorer.exe" };

            string folder = Properties.Settings.Default.CertificateFolder;
            // When the setting is null or empty, Explorer starts without a folder argument.
            if (!String.IsNullOrEmpty(folder))
            {
                process.Arguments = folder;
            }

            Process.Start(process);
        }

        private void CreateEmail()
        {
            var body = new StringBuilder();
            
            // The %0A sequences encode line feeds inside the mailto body text.
            body.AppendLine("This profile has been created especially for%0A%0A");
            // More than one authorized user gives the text "Multiple", exactly one gives that
            // user's name, and none leaves out the User Name line entirely. Joining a single value
            // just returns that value.
            if (_certificateSummaryInfo.CertificateParameters.AuthorizedPanelUsers.Count > 1)
            {
                body.AppendFormat("User Name: {0}%0A", string.Join(", ", "Multiple"));
            }
            else if (_certificateSummaryInfo.CertificateParameters.AuthorizedPanelUsers.Count == 1)
            {
                body.AppendFormat("User Name: {0}%0A", string.Join(", ", _certificateSummaryInfo.CertificateParameters.AuthorizedPanelUsers.First().UserName));
            }
            body.AppendFormat("Account: {0}%0A%0A", _certificateSummaryInfo.PanelAccountName);
            body.AppendLine("To use this profile, open the attachment on a supported smartphone or tablet after you install Remote Security Control ");
            body.AppendLine("from the appropriate app store (iTunes, Google Play).%0A%0A");
            body.AppendLine("To transfer the profile from this email to the Remote Security Control application,.%0A");
            body.AppendLine("1. Scroll down to the bottom of this email to locate an attachment with a name that starts with your User Name.%0A");
            body.AppendLine("2. Touch the attachment to reveal available options.%0A");
            body.AppendLine("3. Touch the “Open in RS Control” button to automatically transfer the profile to the Remote Security Control application.%0A");

            // The subject and the built body are put into a mailto URI and passed to
            // Process.Start, which hands it to the system's mail handler.
            Process.Start(string.Format("mailto:?subject={0}&body={1}", "Ixdalin Remote Access Profile Delivery", body));
        }

        private void FinishWizard() 
        {
            // Finishing only logs to the console; no other work happens here.
            Console.WriteLine("Wizard Complete");
        }

        public CertificateSummaryInfo CertificateSummaryInfo
        {
            get
            {
                return _certificateSummaryInfo;
            }
            // The setter raises no change notification, so bound views are not told when a new
            // summary is assigned.
            set
            {
                _certificateSummaryInfo = value;
            }

        }

        /// <summary>
        /// Read-only pass-through. It throws if CertificateSummaryInfo has not been set.
        /// </summary>
        public string PanelAccountName
        {
            get
            {
                return _certificateSummaryInfo.PanelAccountName;
            }
        }
    }
}
