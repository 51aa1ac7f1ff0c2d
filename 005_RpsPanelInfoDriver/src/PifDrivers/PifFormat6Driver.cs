/*
 * Reads fixed-offset fields from a panel-info byte buffer laid out differently from the other
 * drivers. It reads passcodes from 3015, 251 user records of 44 bytes that also carry a
 * remote-access flag, names from 37340, 4 areas, and a number of outputs equal to NumPoints. Point
 * text is checked against NumPoints by 1-based number. The methods keep no state, and most fields
 * come back short or empty on a truncated buffer.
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
    public class PifFormat6Driver : IPifDriver
    {
        /// <summary>
        /// 80 is both the highest valid point number and the number of outputs read.
        /// </summary>
        private const int NumPoints = 80;

        public string GetRpsPasscode(byte[] dat)
        {
            // The passcodes are consecutive 24-byte fields at 3015–3038, 3039–3062 and 3063–3086.
            // Only NULs at the ends are trimmed.
            var passcode = new ASCIIEncoding().GetString(dat.Skip(3015).Take(24).ToArray());
            return passcode.Trim(new char[]{'\0'});
        }

        public string GetAutomationPasscode(byte[] dat)
        {
            var passcode = new ASCIIEncoding().GetString(dat.Skip(3039).Take(24).ToArray());
            return passcode.Trim(new char[] { '\0' });
        }

        public string GetApplicationPasscode(byte[] dat)
        {
            var passcode = new ASCIIEncoding().GetString(dat.Skip(3063).Take(24).ToArray());
            return passcode.Trim(new char[] { '\0' });
        }


        public List<RpsPanelUser> GetPanelUsers(byte[] dat)
        {

            const int offset = 25872;
            // Each 44-byte record holds the passcode at +0 to +2, authorities at +4 to +19 and the
            // remote-access byte at +37. User 1 starts at 25916, with its flag at 25953.
            const int recSize = 44;

            var users = new List<RpsPanelUser>();

            for (int userIndex = 0; userIndex < 251; userIndex++)
            {
                // RemoteAccessEnabled is true only when that byte is exactly 1. First() throws
                // InvalidOperationException if the buffer ends before the byte, unlike the other
                // fields, which just come back short.
                users.Add(new RpsPanelUser()
                {
                    UserIndex = userIndex,
                    Passcode = PifHelpers.NibblesToHexChars(dat.Skip(offset + userIndex * recSize).Take(3).ToArray()).TrimEnd(new char[] { 'F' }),
                    Authorities = dat.Skip(offset + userIndex * recSize + 0x4).Take(0x10).ToList(),
                    RemoteAccessEnabled = dat.Skip(offset + userIndex * recSize + 37).First() == 1
                });
            }

            return users;
        }

        public string GetPanelUserName(byte[] dat, int userIndex)
        {
            // Names are 32-byte slots packed with no gap; user 5 reads 37500–37531. userIndex is
            // not range-checked.
            const int offset = 37340;
            const int nameLength = 32;
            const int recSize = 32;

            var nameBuf = dat.Skip(offset + userIndex * recSize).Take(nameLength).ToArray();
            return Encoding.Default.GetString(nameBuf).Trim(new char[] { ' ', '\0' });
        }


        public List<RpsEntity> GetAreasText(byte[] dat)
        {
            var list = new List<RpsEntity>();

            const int offset = 86;
            const int numToRead = 32;
            // There are four areas on a 460-byte stride; area 4 reads from 86 + 3*460 = 1466.
            const int recSize = 460;

            for (int i = 0; i < 4; i++)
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
            const int numOutputs = NumPoints;
            var rpsEntities = new List<RpsEntity>();

            // Output 80 reads 32 bytes from 71656 + 79*64 = 76712.
            const int offset = 71656;
            const int outputDescLength = 32;
            const int recSize = 64;

            for (int i = 0; i < numOutputs; i++)
            {
                var descriptionDat = dat.Skip(offset + i * recSize).Take(outputDescLength).ToArray();
                var entityName = new ASCIIEncoding().GetString(descriptionDat);
                rpsEntities.Add(new RpsEntity() { EntityId = i + 1, EntityName = entityName.Replace('\0', ' ').Trim() });

            }

            return rpsEntities;
        }

        public string GetPointText(int pointNumber, byte[] dat)
        {
            // Zero, negatives and anything above 80 throw ArgumentOutOfRangeException.
            if (pointNumber < 1 || pointNumber > NumPoints)
            {
                throw new ArgumentOutOfRangeException("pointNumber", pointNumber, "point number should be 1 - {0}".Fmt(NumPoints));
            }

            const int offset = 9370;
            const int numToRead = 32;
            const int recSize = 88;

            // Point 2 reads from 9370 + 88 = 9458. Only the first 32 bytes of each 88-byte record
            // are text.
            var pointTextBytes = dat.Skip(offset + (pointNumber - 1) * recSize).Take(numToRead).ToArray();
            var pointText = new ASCIIEncoding().GetString(pointTextBytes);

            return pointText.Replace('\0', ' ').Trim();
        }
    }
}
