using Net_CustomUI;
using Xunit;

namespace NetCustomUI.Tests
{
    // The signal strength report as the report cache makes it, over its embedded layout.
    public class SignalStrengthReportTests
    {
        [Fact]
        public void TheCacheCreatesTheReportWithItsFiveSections()
        {
            var cached = new CachedSignalStrengthReport();
            var report = Assert.IsType<SignalStrengthReport>(cached.CreateReport());

            Assert.Equal("Section5", report.Section5.Name);
        }
    }
}
