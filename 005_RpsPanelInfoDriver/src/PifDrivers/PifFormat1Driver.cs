/*
 * Reads fixed-offset fields out of a PIF format 1 data block: the RPS passcode, user records, user
 * names, and the area, door and output name tables. Every read uses Skip/Take on the raw byte
 * array, so a block shorter than an offset yields fewer or no bytes instead of throwing. The text
 * readers then return shortened or empty names. The automation and application passcodes throw
 * NotSupportedException here, which some of PanelInfoDriver's connection-info methods catch and
 * turn into an empty result.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Ixdalin.Core.Enumerations;
using Rps.PanelInfoDriver.RpsModel;
using Rps.PanelInfoDriver.Interfaces;

namespace Rps.PanelInfoDriver.PifDrivers
{
    //PIF Format 1
    public class PifFormat1Driver : IPifDriver
    {
        public string GetRpsPasscode(byte[] dat)
        {
            // The passcode is the three bytes at offset 2975, turned into a string by
            // NibblesToHexChars.
            byte[] myBytes = dat.Skip(2975).Take(3).ToArray();
            return PifHelpers.NibblesToHexChars(myBytes);
        }

        public string GetAutomationPasscode(byte[] dat)
        {
            throw new NotSupportedException();
        }

        public string GetApplicationPasscode(byte[] dat)
        {
            throw new NotSupportedException();
        }

        public string GetPanelUserName(byte[] dat, int userIndex)
        {
            // Names are 12-byte packed records starting at 30468, indexed directly by userIndex:
            // user 5 reads bytes 30528 to 30539.
            byte[] userNameBytes = dat.Skip(30468 + userIndex * 12).Take(12).ToArray();
            return new PackedString(userNameBytes).ToString().Trim();
        }

        public List<RpsPanelUser> GetPanelUsers(byte[] dat)
        {
            // Each user record is 20 bytes, with the passcode in its first 3 bytes and authority
            // bytes in the 16 starting at byte 4. User 2 begins at 10193 + 40 = 10233, so its
            // authorities span 10237 to 10252.
            var startingAddress = 10193;
            var passcodeLength = 3;
            var userDataLength = 20;

            var panelUsers = new List<RpsPanelUser>();

            //Panel users total 1000, and the list is zero based
            for (int userIndex = 0; userIndex < 1000; userIndex++)
            {
                // Trailing 'F' characters are trimmed from the passcode text, so a record that
                // yields only F characters has an empty passcode, which PanelInfoDriver treats as
                // an unusable user.
                panelUsers.Add(new RpsPanelUser
                {
                    UserIndex = userIndex,
                    Passcode = PifHelpers.NibblesToHexChars(dat.Skip(startingAddress + (userIndex * userDataLength))
                        .Take(passcodeLength).ToArray()).TrimEnd(new[] { 'F' }),
                    Authorities = dat.Skip(startingAddress + (userIndex * userDataLength) + 4).Take(16).ToList()
                });
            }

            return panelUsers;
        }

        public List<RpsEntity> GetAreasText(byte[] dat)
        {
            const int arrayLen = 32;
            var areas = new List<RpsEntity>();

            // Area names are 24-byte ASCII slots on a 72-byte stride. Area 1 (index 0) starts at
            // 59059, and area 32 at 59059 + 31 * 72 = 61291.
            int start = 59059;
            int len = 24;
            int offset = 72;
            
            for (int index = 0; index < arrayLen; index++)
            {
                byte[] buf = dat.Skip(start + index * offset).Take(len).ToArray();

                string text = (new System.Text.ASCIIEncoding()).GetString(buf);

                // NUL padding becomes spaces before trimming, so an unused slot gives an empty
                // name; EntityId is one-based.
                areas.Add(new RpsEntity
                {
                    EntityId = index + 1,
                    EntityName = text.Replace((char)0x00, ' ').Trim()
                });
            }
            return areas;
        }

        public List<RpsEntity> GetDoorsText(byte[] dat)
        {
            const int arrayLen = 8;
            var doors = new List<RpsEntity>();

            // Door names use the same 72-byte stride but start 48 bytes later (59107 = 59059 +
            // 48), so each of the 8 door slots sits in the same 72-byte record as an area slot.
            int start = 59107;
            int len = 24;
            int offset = 72;

            for (int index = 0; index < arrayLen; index++)
            {
                byte[] buf = dat.Skip(start + index*offset).Take(len).ToArray();

                string text = (new System.Text.ASCIIEncoding()).GetString(buf);

                doors.Add(new RpsEntity
                {
                    EntityId = index + 1,
                    EntityName = text.Replace((char)0x00, ' ').Trim()
                });
            }
            return doors;
        }

        public List<RpsEntity> GetOutputsText(byte[] dat)
        {
            const int arrayLen = 255;
            var outputs = new List<RpsEntity>();

            // Output names are packed back to back: 255 slots of 24 bytes from 63219, the last
            // starting at 63219 + 254 * 24 = 69315.
            int start = 63219;
            int len = 24;
            int offset = 24;

            for (int index = 0; index < arrayLen; index++)
            {
                byte[] buf = dat.Skip(start + index * offset).Take(len).ToArray();

                string text2 = (new System.Text.ASCIIEncoding()).GetString(buf);

                outputs.Add(new RpsEntity
                {
                    EntityId = index + 1,
                    EntityName = text2.Replace((char)0x00, ' ').Trim()
                });
            }
            return outputs;
        }

        public string GetPointText(int pointNumber, byte[] dat)
        {
            return string.Empty;
        }
    }
}
