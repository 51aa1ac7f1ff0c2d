/*
 * Reads fixed-offset fields from a panel-info byte buffer. It uses the passcode, user, user-name,
 * area, output and point-text offsets of PifFormat3Driver, but allows 600 points and builds
 * outputs as a growing list. GetPointsText depends on GetPointText, calling it once per point, so
 * both share the same offsets and range rule. The methods keep no state, and a buffer that ends
 * early gives short or empty text instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Rps.PanelInfoDriver.Interfaces;
using Rps.PanelInfoDriver.RpsModel;
using ServiceStack;

namespace Rps.PanelInfoDriver.PifDrivers
{
    public class PifFormat4Driver : IPifDriver
    {
        /// <summary>
        /// This value is both the GetPointText range limit and the count GetPointsText walks, so
        /// that loop never trips the range exception.
        /// </summary>
        private const int NumPoints = 600;

        public string GetRpsPasscode(byte[] dat)
        {
            // The three passcodes sit at 4823, 4847 and 4871, 24 bytes each, with only end NULs
            // trimmed.
            var passcode = new ASCIIEncoding().GetString(dat.Skip(4823).Take(24).ToArray());
            return passcode.Trim(new char[] { '\0' });
        }

        public string GetAutomationPasscode(byte[] dat)
        {
            var passcode = new ASCIIEncoding().GetString(dat.Skip(4847).Take(24).ToArray());
            return passcode.Trim(new char[] { '\0' });
        }

        public string GetApplicationPasscode(byte[] dat)
        {
            var passcode = new ASCIIEncoding().GetString(dat.Skip(4871).Take(24).ToArray());
            return passcode.Trim(new char[] { '\0' });
        }

        public List<RpsPanelUser> GetPanelUsers(byte[] dat)
        {
            // Each record holds passcode bytes +0 to +2 and authorities +4 to +19. User 10 starts
            // at 27708 + 200 = 27908.
            const int offset = 27708;
            const int bytesToRead = 3;
            const int recSize = 20;

            var users = new List<RpsPanelUser>();

            for (int userIndex = 0; userIndex < 1000; userIndex ++)
            {
                users.Add(new RpsPanelUser()
                {
                    UserIndex = userIndex,
                    Passcode = PifHelpers.NibblesToHexChars(dat.Skip(offset + userIndex * recSize).Take(bytesToRead).ToArray()).TrimEnd(new char[]{'F'}),
                    Authorities = dat.Skip(offset + userIndex * recSize + 0x4).Take(0x10).ToList()
                });
            }

            return users;
        }

        public string GetPanelUserName(byte[] dat, int userIndex)
        {
            // There is no bounds check on userIndex, and Encoding.Default is used here instead of
            // ASCII.
            var nameDat = dat.Skip(47983 + userIndex * 32).Take(32).ToArray();
            return Encoding.Default.GetString(nameDat).Trim(new char[]{' ', '\0'});
        }

        public List<RpsEntity> GetAreasText(byte[] dat)
        {
            var list = new List<RpsEntity>();

            // There are 32 areas on a 147-byte stride; area 32 reads from 82 + 31*147 = 4639.
            const int offset = 82;
            const int numToRead = 32;
            const int recSize = 147;

            for (int i = 0; i < 32; i++)
            {
                var nameDat = dat.Skip(offset + i * recSize).Take(numToRead).ToArray();
                var entityName = new ASCIIEncoding().GetString(nameDat);
                list.Add(new RpsEntity() { EntityId = i + 1, EntityName = entityName.Replace('\0', ' ').Trim() });
            }

            return list;
        }

        public List<RpsEntity> GetDoorsText(byte[] dat)
        {
            var rpsEntities = new List<RpsEntity>();

            return rpsEntities;
        }

        public List<RpsEntity> GetOutputsText(byte[] dat)
        {
            var rpsEntities = new List<RpsEntity>();

            // 128 descriptions are read, 32 bytes from the start of each 64-byte record at 103187.
            // Output 128 reads from 111315.
            const int offset = 103187;
            const int outputDescLength = 32;
            const int recSize = 64;

            for (int i = 0; i < 128; i++)
            {
                var descriptionDat = dat.Skip(offset + i * recSize).Take(outputDescLength).ToArray();
                var entityName = new ASCIIEncoding().GetString(descriptionDat);
                rpsEntities.Add(new RpsEntity() { EntityId = i + 1, EntityName = entityName.Replace('\0', ' ').Trim() });
                
            }

            // Three entries are appended after the 128 read ones, numbered 253–255 and copying the
            // names of outputs 1–3. The result has 131 entries, and the IDs jump from 128 to 253,
            // so a position no longer equals ID minus one past index 127.
            rpsEntities.Add(new RpsEntity() { EntityId = 253, EntityName = rpsEntities[0].EntityName });
            rpsEntities.Add(new RpsEntity() { EntityId = 254, EntityName = rpsEntities[1].EntityName });
            rpsEntities.Add(new RpsEntity() { EntityId = 255, EntityName = rpsEntities[2].EntityName });

            return rpsEntities;
        }


        public string GetPointText(int pointNumber, byte[] dat)
        {
            // Point numbers below 1 or above 600 throw ArgumentOutOfRangeException.
            if (pointNumber < 1 || pointNumber > NumPoints)
            {
                throw new ArgumentOutOfRangeException("pointNumber", pointNumber, "point number should be 1 - {0}".Fmt(NumPoints));
            }

            const int offset = 7542;
            const int numToRead = 32;
            const int recSize = 75;

            // Point 600 reads 32 bytes from 7542 + 599*75 = 52467.
            var pointTextBytes = dat.Skip(offset + (pointNumber -1) * recSize).Take(numToRead).ToArray();
            var pointText = new ASCIIEncoding().GetString(pointTextBytes);

            return pointText.Replace('\0', ' ').Trim();
        }


        /// <summary>
        /// The buffer is re-read through GetPointText for points 1–600, giving 600 entries whose
        /// EntityId matches the point number.
        /// </summary>
        public List<RpsEntity> GetPointsText(byte[] dat)
        {
            var rpsEntities = new List<RpsEntity>();

            for (int i = 0; i < NumPoints; i++)
            {
                rpsEntities.Add(new RpsEntity() { EntityId = i + 1, EntityName = GetPointText(i + 1, dat) });
            }

            return rpsEntities;
        }
    }
}
