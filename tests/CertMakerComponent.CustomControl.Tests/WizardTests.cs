using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using DalleLixInfo.DriverInterfaces.Crytography;
using Ixdalin.CertMakerComponent.Api;
using Ixdalin.CertMakerComponent.Api.Enumerations;
using Ixdalin.CertMakerComponent.Api.Exceptions;
using Ixdalin.CertMakerComponent.CustomControl.Model;
using Ixdalin.CertMakerComponent.CustomControl.ViewModel;
using Ixdalin.Core.Enumerations;
using Ixdalin.RSC.Certificates;
using ServiceStack;
using Xunit;

namespace CertMakerComponent.CustomControl.Tests
{
    // WizardViewModel holds the AvalonWizard control (WPF), so Mono cannot load it: the tests take
    // the pieces it joins, each as it joins them. One class, as the pages share SimpleIoc.Default.
    public class WizardTests : IDisposable
    {
        private readonly string _folder = Path.Combine(Path.GetTempPath(), "rap-" + Guid.NewGuid().ToString("N"));

        public WizardTests()
        {
            Directory.CreateDirectory(_folder);
        }

        public void Dispose()
        {
            Directory.Delete(_folder, true);
        }

        [Fact]
        public void Profile_the_builder_made_is_saved_under_the_namers_name()
        {
            var builder = Panel.Builder();
            var connections = new RapConnectionsViewModel(builder.GetPanelDetail(Panel.Id, Mode2ConnectionUsers.RemoteSecurityControl).Connections, new List<object>());
            Assert.True(connections.IsNetworkConnectionEnabled);
            Assert.False(connections.IsCloudConnectionEnabled);
            Assert.Equal(ErrorCodes.CloudTokenMissing, Assert.Single(connections.CloudConnectionIssues));
            var parameters = new CertificateParameters
            {
                CertificateType = "RSC",
                Mode2ConnectionUser = Mode2ConnectionUsers.RemoteSecurityControl,
                EffectiveDate = DateTime.Today,
                ExpirationDate = DateTime.Today.AddDays(1),
                EnableNetworkConnection = connections.IsNetworkConnectionEnabled,
                AuthorizedPanelUsers = builder.GetPanelUsers(Panel.Id).Where(u => u.UserName == "Bob").ToList(),
            };

            var response = builder.CreateCertificate(Panel.Id, parameters);
            string name = new CertificateNamer(response).GenerateCertificateName();
            new CertificateFilePersister(_folder).SaveCertificate(response.Certificate, name);

            Assert.StartsWith("Bob_Main Office_", name);
            var profile = new StringCryptographer("CERTIFICATE_PASSPHRASE_PLACEHOLDER").Decrypt(File.ReadAllBytes(Path.Combine(_folder, name))).FromJson<SecurityCertificate>();
            Assert.Equal("Bob", profile.AuthorizedUsers.Single().UserName);
            Assert.Equal("10.0.0.5", profile.NetworkConnection.IpAddress);
            Assert.Null(profile.IntrusionCloudConnection);
        }

        [Fact]
        public void Persister_that_cannot_write_the_file_throws_PersistCertificateException()
        {
            var e = Assert.Throws<PersistCertificateException>(() => new CertificateFilePersister(Path.Combine(_folder, "absent")).SaveCertificate(new byte[1], "a.rap"));
            Assert.IsAssignableFrom<IOException>(e.InnerException);
        }

        [Fact]
        public void Connections_page_allows_next_only_for_enabled_connections_that_are_ready()
        {
            var ready = new ConnectionSupport { IsSupportedByPanel = true, HasRequiredInfomation = true };
            var lacking = new ConnectionSupport { IsSupportedByPanel = true, MissingInformation = { ErrorCodes.CloudTokenMissing } };
            var page = new RapConnectionsViewModel(new Connections { NetworkSupport = ready, CloudSupport = lacking, WylessSupport = new ConnectionSupport() }, new List<object>());
            Assert.Equal("2", page.SupportedConnectionsCount);
            Assert.True(page.AllowNext);

            page.IsCloudConnectionEnabled = true;
            Assert.False(page.AllowNext);
            page.IsCloudConnectionEnabled = false;
            page.IsNetworkConnectionEnabled = false;
            Assert.False(page.AllowNext);
            page.IsNetworkConnectionEnabled = true;
            Assert.True(page.AllowNext);
        }

        [Fact]
        public void Users_page_allows_next_while_a_user_is_selected()
        {
            var page = new RapUsersViewModel(new List<User> { new User { UserName = "Alice" }, new User { UserName = "Bob" } }, new List<object>());
            Assert.False(page.AllowNext);

            page.SelectAllCommand.Execute(null);
            Assert.True(page.AllowNext);
            Assert.Equal(2, page.PotentialUsersList.GetSelectedItems().Count());
            page.UnselectAllCommand.Execute(null);
            Assert.False(page.AllowNext);
        }

        [Fact]
        public void Date_page_ends_the_profile_at_the_days_end_and_rejects_an_end_before_the_start()
        {
            var page = new RapDateRangeViewModel(new List<object>());
            page.EffectiveDate = new DateTime(2030, 1, 15);
            page.ExpirationDate = new DateTime(2031, 3, 20, 12, 0, 0);

            Assert.Equal(new DateTime(2031, 3, 20, 23, 59, 59), page.ExpirationDate);
            Assert.True(page.AllowNext);
            Assert.Equal("Profile will be valid for\n1 year, 2 months, 6 days", page.DateNoticeMessage);

            page.ExpirationDate = new DateTime(2030, 1, 14);
            Assert.False(page.AllowNext);
            Assert.Equal("The expiration date must be after the effective date", page.DateNoticeMessage);
        }

        [Fact]
        public void Namer_names_the_file_after_its_users_and_panel()
        {
            var response = new CertificateResponse { PanelName = "Shop/North", CertificateGuid = new Guid("0123456789abcdef0123456789abcdef") };
            Assert.Equal("Shop_North_01234567.rap", new CertificateNamer(response).GenerateCertificateName());

            response.AuthorizedUsers = new List<UserInfo> { new UserInfo { UserName = "Alice" }, new UserInfo { UserName = "Bob" } };
            Assert.Equal("Multiple_Shop_North_01234567.rap", new CertificateNamer(response).GenerateCertificateName());
        }
    }
}
