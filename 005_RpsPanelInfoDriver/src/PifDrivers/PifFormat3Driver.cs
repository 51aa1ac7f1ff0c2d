/*
 * Reads fixed-offset fields from a panel-info byte buffer. Passcode, user, user-name and area
 * positions match PifFormat2Driver, while outputs and point text use their own offsets. Outputs
 * come back as a 255-slot list in which only some slots are read from the buffer. Point text is
 * fetched one point at a time by a 1-based number checked against NumPoints. The methods keep no
 * state, and short buffers give short or empty text through Skip/Take.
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
    public class PifFormat3Driver : IPifDriver
    {
        /// <summary>
        /// This is the upper bound for GetPointText; point numbers outside 1–248 are rejected.
        /// </summary>
        private const int NumPoints = 248;

        public string GetRpsPasscode(byte[] dat)
        {
            // The passcodes are consecutive 24-byte fields from 4823; only NULs at the ends are
            // trimmed.
            var passcode = new ASCIIEncoding().GetString(dat.Skip(4823).Take(24).ToArray());
            return passcode.Trim(new char[]{'\0'});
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
            // Each 20-byte record holds a 3-byte passcode at +0 and 16 authority bytes at +4 to
            // +19. User 2 starts at 27748.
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
            // No range check is made on userIndex. Decoding uses Encoding.Default rather than
            // ASCII.
            var nameDat = dat.Skip(47983 + userIndex * 32).Take(32).ToArray();
            return Encoding.Default.GetString(nameDat).Trim(new char[]{' ', '\0'});
        }

        public List<RpsEntity> GetAreasText(byte[] dat)
        {
            var list = new List<RpsEntity>();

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
            // A fixed 255-entry array keeps positions equal to output number minus one. Indices
            // 0–126 are read from 64-byte records at 103187, so output 127 reads 111251–111282.
            // Indices 127–254 start as blank RpsEntity objects.
            var rpsEntities = new RpsEntity[255];

            const int offset = 103187;
            const int outputDescLength = 32;
            const int recSize = 64;

            for (int i = 0; i < 127; i++)
            {
                var descriptionDat = dat.Skip(offset + i * recSize).Take(outputDescLength).ToArray();
                var entityName = new ASCIIEncoding().GetString(descriptionDat);
                rpsEntities[i] = new RpsEntity() { EntityId = i + 1, EntityName = entityName.Replace('\0', ' ').Trim() };
            }

            for (int i = 127; i < 255; i++)
            {
                rpsEntities[i] = new RpsEntity();
            }

            // The last three slots, IDs 253–255, take the names of outputs 1–3 and overwrite the
            // blanks. This has to follow the first loop, which fills indices 0–2. The returned
            // list always has 255 entries.
            rpsEntities[252] = new RpsEntity() { EntityId = 253, EntityName = rpsEntities[0].EntityName };
            rpsEntities[253] = new RpsEntity() { EntityId = 254, EntityName = rpsEntities[1].EntityName };
            rpsEntities[254] = new RpsEntity() { EntityId = 255, EntityName = rpsEntities[2].EntityName };

            return rpsEntities.ToList();
        }


        public string GetPointText(int pointNumber, byte[] dat)
        {
            // Zero, negatives and anything above 248 throw ArgumentOutOfRangeException before any
            // offset is computed.
            if (pointNumber < 1 || pointNumber > NumPoints)
            {
                throw new ArgumentOutOfRangeException("pointNumber", pointNumber, "point number should be 1 - {0}".Fmt(NumPoints));
            }

            const int offset = 7542;
            const int numToRead = 32;
            const int recSize = 75;

            // Point 3 reads from 7542 + 2*75 = 7692. Only the first 32 bytes of each 75-byte
            // record are taken as text.
            var pointTextBytes = dat.Skip(offset + (pointNumber - 1) * recSize).Take(numToRead).ToArray();
            var pointText = new ASCIIEncoding().GetString(pointTextBytes);
            return pointText.Replace('\0', ' ').Trim();
        }
    }
}
