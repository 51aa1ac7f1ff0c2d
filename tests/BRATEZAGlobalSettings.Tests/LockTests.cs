using System;
using BRATEZA.GlobalSettings;
using BRATEZA.Tests;
using Xunit;

namespace BRATEZAGlobalSettings.Tests
{
    // The panel lock checks against the SQL Server stand-in that scripts/setup.d starts.
    public class LockTests
    {
        private static readonly Guid Me = Guid.NewGuid(), Other = Guid.NewGuid();

        [Fact]
        public void PanelIsLockedOnlyByAnotherOperatorsLockOrAnyUnlockRow()
        {
            Guid panel = Guid.NewGuid();
            string id = panel.ToString(), me = Me.ToString();
            Assert.False(CUtility.IsPanelLocked(id, me, "LockPanel"));
            Db.Run("INSERT INTO LockPanel (PanelGUID, OperatorGUID) VALUES (@p0, @p1)", panel, Me);
            Assert.False(CUtility.IsPanelLocked(id, me, "LockPanel"));
            Db.Run("INSERT INTO LockPanel (PanelGUID, OperatorGUID) VALUES (@p0, @p1)", panel, Other);
            Assert.True(CUtility.IsPanelLocked(id, me, "LockPanel"));

            Assert.False(CUtility.IsPanelLocked(id, me, "UnlockPanel"));
            Db.Run("INSERT INTO UnlockPanel (PanelGUID, Date) VALUES (@p0, @p1)", panel, DateTime.Now);
            Assert.True(CUtility.IsPanelLocked(id, me, "UnlockPanel"));
        }

        [Fact]
        public void UnlockCountsAsOverFromFourMinutesOnAndAMissingUnlockThrows()
        {
            Guid old = Guid.NewGuid(), recent = Guid.NewGuid();
            Db.Run("INSERT INTO UnlockPanel (PanelGUID, Date) VALUES (@p0, @p1), (@p2, @p3)", old, DateTime.Now.AddMinutes(-4), recent, DateTime.Now.AddMinutes(-2));
            Assert.True(CUtility.IsUnlockFalse(old.ToString()));
            Assert.False(CUtility.IsUnlockFalse(recent.ToString()));
            Assert.Throws<NullReferenceException>(() => CUtility.IsUnlockFalse(Guid.NewGuid().ToString()));
        }
    }
}
