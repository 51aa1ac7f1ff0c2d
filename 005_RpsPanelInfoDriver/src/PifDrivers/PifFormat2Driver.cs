/*
 * Reads fixed-offset fields out of one raw panel-info byte buffer: three 24-byte passcode strings,
 * 1000 user records with names stored separately, 32 area names, 8 door descriptions and 255
 * output descriptions. Every method takes the whole buffer and keeps no state, so calls can come
 * in any order. Fields are cut out with Skip/Take, so a buffer that ends before an offset gives
 * shorter or empty text rather than an exception. A null buffer throws.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Rps.PanelInfoDriver.Interfaces;
using Rps.PanelInfoDriver.RpsModel;


namespace Rps.PanelInfoDriver.PifDrivers
{
    public class PifFormat2Driver : IPifDriver
    {
        public string GetRpsPasscode(byte[] dat)
        {
            // The three passcodes sit back to back at 4823–4846, 4847–4870 and 4871–4894. ASCII
            // decoding turns bytes above 0x7F into '?'. Only NUL padding at either end is removed,
            // and spaces are kept.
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
            // +19, so byte +3 is never read. User 2 starts at 27708 + 2*20 = 27748, with its
            // authorities at 27752.
            const int offset = 27708;
            const int bytesToRead = 3;
            const int recSize = 20;

            var users = new List<RpsPanelUser>();

            for (int userIndex = 0; userIndex < 1000; userIndex ++)
            {
                // The passcode bytes go through PifHelpers.NibblesToHexChars, and trailing 'F'
                // characters are then stripped, so a converted string "12FFFF" becomes "12".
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
            // Names are 32-byte slots from 47983 indexed by userIndex with no range check; user 3
            // reads 48079–48110. Unlike the other text, it is decoded with Encoding.Default, and
            // both spaces and NULs are trimmed.
            var nameDat = dat.Skip(47983 + userIndex * 32).Take(32).ToArray();
            return Encoding.Default.GetString(nameDat).Trim(new char[]{' ', '\0'});
        }

        public List<RpsEntity> GetAreasText(byte[] dat)
        {
            var list = new List<RpsEntity>();

            // The 32-byte name starts each 147-byte record; area 2 (i = 1) reads 229–260.
            const int offset = 82;
            const int numToRead = 32;
            const int recSize = 147;

            for (int i = 0; i < 32; i++)
            {
                var nameDat = dat.Skip(offset + i * recSize).Take(numToRead).ToArray();
                var entityName = new ASCIIEncoding().GetString(nameDat);
                // NULs become spaces before Trim, so padding is dropped while NULs inside the name
                // survive as spaces. EntityId is 1-based.
                list.Add(new RpsEntity() { EntityId = i + 1, EntityName = entityName.Replace('\0', ' ').Trim() });
            }

            return list;
        }

        public List<RpsEntity> GetDoorsText(byte[] dat)
        {
            var rpsEntities = new List<RpsEntity>();

            // There are eight doors, each with a 24-byte description at the start of a 72-byte
            // record from 103618.
            const int offset = 103618;
            const int doorDescLength = 24;
            const int recSize = 72;

            for (int i = 0; i < 8; i++)
            {
                var descriptionDat = dat.Skip(offset + i * recSize).Take(doorDescLength).ToArray();
                var entityName = new ASCIIEncoding().GetString(descriptionDat);
                rpsEntities.Add(new RpsEntity() { EntityId = i + 1, EntityName = entityName.Replace('\0', ' ').Trim() });
            }

            return rpsEntities;
        }

        public List<RpsEntity> GetOutputsText(byte[] dat)
        {
            var rpsEntities = new List<RpsEntity>();

            const int offset = 107730;
            const int outputDescLength = 24;
            // The stride equals the description length, so the 255 descriptions are packed end to
            // end over 107730–113849.
            const int recSize = 24;

            for (int i = 0; i < 255; i++)
            {
                var descriptionDat = dat.Skip(offset + i * recSize).Take(outputDescLength).ToArray();
                var entityName = new ASCIIEncoding().GetString(descriptionDat);
                rpsEntities.Add(new RpsEntity() { EntityId = i + 1, EntityName = entityName.Replace('\0', ' ').Trim() });
            }

            return rpsEntities;
        }

        public List<RpsEntity> GetPointsText(byte[] dat)
        {
            var rpsEntities = new List<RpsEntity>();

            return rpsEntities;
        }

        public string GetPointText(int pointNumber, byte[] dat)
        {
            return string.Empty;
        }
    }
}
