/*
 * Loads a line-based file of items and parameters into an in-memory list of PIFItem objects, each
 * holding its own PIFParameter list, and answers lookups by item number. LoadPifFile must run
 * first. Its Items section builds the items and gives each a byte offset equal to the summed sizes
 * of the items before it. Its PIFParms section then attaches parameters to items already loaded.
 * GetItemNoForOffset maps bytes that differ between two buffers to the numbers of the items whose
 * byte ranges contain them.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Linq;

namespace Net_CustomUI
{
    public class PifXMLReader
    {
        /// <summary>
        /// The switch in LoadPifFile matches these markers against whole lines, so a tag with
        /// surrounding spaces or other text on its line is not recognized.
        /// </summary>
        private const string ItemsBeginString = "<Items>";
        private const string ItemsEndString = "</Items>";
        private const string ParamsBeginString = "<PIFParms>";
        private const string ParamsEndString = "</PIFParms>";
        private const string ItemBeginString = "<Item>";
        private const string ItemEndString = "</Item>";
        private const string ParamBeginString = "<PIFParm>";
        private const string ParamEndString = "</PIFParm>";

        /// <summary>
        /// Items are kept in file order, which determines the offsets CalculateOffset assigns; a
        /// lookup by item number takes the first match.
        /// </summary>
        private List<PIFItem> items;
        private string path;

        public PifXMLReader()
        {
            items = new List<PIFItem>();
        }

        public int ItemsCount
        {
            get { return items.Count; }
        }

        /// <summary>
        /// Returns the matched item's own parameter list rather than a copy, so changes made by the
        /// caller show up in the item; returns null when no item has this number.
        /// </summary>
        public List<PIFParameter> GetParameterList(int itemID)
        {
            List<PIFParameter> prms = null;
            PIFItem item = items.Find(p => p.ItemNumber == itemID);
            if (item != null)
            {
                prms = item.PIFParams;
            }

            return prms;
        }

        public PIFItem GetItemInfo(int itemID)
        {
            PIFItem item = items.Find(p => p.ItemNumber == itemID);            
            return item;
        }

        /// <summary>
        /// Looks up the item by ItemNumber, then the parameter by ParamID within that item; returns
        /// null if either is absent.
        /// </summary>
        public PIFParameter GetParameterInfo(int itemID, int paramID)
        {
            PIFParameter prm = null;
            PIFItem item = items.Find(p => p.ItemNumber == itemID);
            if (item != null)
            {
                prm = item.GetParamInfo(paramID);
            }

            return prm;
        }

        /// <summary>
        /// A parameter whose item number was never loaded, or stayed -1 because it did not parse,
        /// is dropped without notice, so the Items section must come before PIFParms in the file.
        /// </summary>
        private void AddParameter(int itemID, PIFParameter param)
        {
            PIFItem item = items.Find(p => p.ItemNumber == itemID);
            if (item != null)
            {
                item.AddParamter(param);
            }
        }

        /// <summary>
        /// Assigning a list replaces the loaded items; later loads append to the new list and
        /// compute their offsets from it.
        /// </summary>
        public List<PIFItem> PIFItems 
        {
            get { return items; }
            set { items = value; }
        }

        /// <summary>
        /// Returns false if opening, reading or parsing throws; items and parameters added before
        /// the failure stay in the list. The list is not cleared first, so loading a second file
        /// appends to it and the new offsets continue after the earlier items.
        /// </summary>
        public bool LoadPifFile(string strPath)
        {
            path = strPath;
            string line = null;
            try
            {
                using (TextReader reader = File.OpenText(path))
                {
                    // Lines outside the two sections match no case and are skipped.
                    while ((line = reader.ReadLine()) != null)
                    {
                        switch (line)
                        {
                            case ItemsBeginString:
                                // A section ends at its end tag, at an empty line or at end of
                                // file, whichever comes first.
                                while (
                                !string.IsNullOrEmpty(line = reader.ReadLine())
                                )
                                {
                                    if (line == ItemsEndString)
                                        break;

                                    // Field 0 is not read; fields 1 to 4 are the serial number,
                                    // item number, sub-item count and size. A line with fewer than
                                    // five fields throws when indexed and fails the whole load.
                                    string[] aryString = line.Split(new char[] { ',' });

                                    if (aryString != null && aryString.Length > 0)
                                    {
                                        PIFItem item = new PIFItem();
                                        if (!string.IsNullOrEmpty(aryString[1]))
                                        {
                                            int itmSrlNo = -1;
                                            // A field that does not parse as an int leaves the
                                            // property at its default of 0.
                                            if (int.TryParse(aryString[1], out itmSrlNo))
                                                item.ItemSerialNo = itmSrlNo;
                                        }

                                        if (!string.IsNullOrEmpty(aryString[2]))
                                        {
                                            int itmNo = -1;
                                            if (int.TryParse(aryString[2], out itmNo))
                                                item.ItemNumber = itmNo;
                                        }

                                        if (!string.IsNullOrEmpty(aryString[3]))
                                        {
                                            int samplesCount = -1;
                                            if (int.TryParse(aryString[3], out samplesCount))
                                            {
                                                item.SubItemsCount = samplesCount;
                                            }
                                        }

                                        if (!string.IsNullOrEmpty(aryString[4]))
                                        {
                                            long itmSize = -1;
                                            // Convert.ToInt64 throws on non-numeric text, which
                                            // ends the load with false.
                                            itmSize = Convert.ToInt64(aryString[4]);
                                            item.Size = itmSize;
                                        }

                                        // The offset is computed before Add, so it covers only
                                        // earlier items. Example: if items of 2×8 and 3×4 bytes
                                        // come first, this item starts at 16 + 12 = 28.
                                        item.Offset = CalculateOffset();
                                        // Example: 3 sub-items of 4 bytes give a total of 12
                                        // bytes.
                                        item.TotalItemSize = item.SubItemsCount * item.Size;
                                        items.Add(item);
                                    }
                                }
                                break;
                            case ParamsBeginString:
                                while (
                                    !string.IsNullOrEmpty(line = reader.ReadLine())
                                    )
                                {
                                    if (line == ParamsEndString)
                                        break;

                                    // Fields are 1 serial number, 2 owning item number, 3
                                    // parameter number, 4 parameter ID, 5 offset text, 6 length
                                    // and 7 mask text. Field 0 is not read, and eight fields are
                                    // needed.
                                    string[] aryString = line.Split(new char[] { ',' });

                                    if (aryString != null && aryString.Length > 0)
                                    {
                                        PIFParameter prm = new PIFParameter();
                                        // Stays -1 if field 2 does not parse, so no item matches
                                        // and the parameter is dropped.
                                        int itemNumber = -1;

                                        if (!string.IsNullOrEmpty(aryString[1]))
                                        {
                                            int srlNo = -1;
                                            if (int.TryParse(aryString[1], out srlNo))
                                                prm.ParamSerialNo = srlNo;
                                        }
                                        if (!string.IsNullOrEmpty(aryString[2]))
                                        {
                                            int itmNo = -1;
                                            if (int.TryParse(aryString[2], out itmNo))
                                                itemNumber = itmNo;
                                        }

                                        if (!string.IsNullOrEmpty(aryString[3]))
                                        {
                                            int paramNo = -1;
                                            if (int.TryParse(aryString[3], out paramNo))
                                                prm.ParamNumber = paramNo;
                                        }

                                        if (!string.IsNullOrEmpty(aryString[4]))
                                        {
                                            int paramID = -1;
                                            if (int.TryParse(aryString[4], out paramID))
                                                prm.ParamID = paramID;
                                        }

                                        if (!string.IsNullOrEmpty(aryString[5]))
                                        {
                                            // The offset and mask are stored as the file's raw
                                            // text, unparsed.
                                            prm.Offset = aryString[5];
                                        }


                                        if (!string.IsNullOrEmpty(aryString[6]))
                                        {
                                            long length = -1;
                                            // Non-numeric length text throws here and ends the
                                            // load with false.
                                            length = Convert.ToInt64(aryString[6]);
                                            prm.Length = length;
                                        }

                                        if (!string.IsNullOrEmpty(aryString[7]))
                                        {
                                            prm.MaskValue = aryString[7];
                                        }


                                        AddParameter(itemNumber, prm);
                                    }
                                }
                                break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Walks accData and pnlData in step, with accData's length bounding the scan. At each
        /// index where the bytes differ, it finds the item whose range [Offset, Offset +
        /// TotalItemSize - 1] contains the absolute position count + offset. A differing byte that
        /// falls in no item adds nothing. Any exception ends the scan and returns the item numbers
        /// found so far.
        /// </summary>
        public int[] GetItemNoForOffset(long offset, long subitemsize, byte[] accData, byte[] pnlData)
        {
            List<int> itemNos = new List<int>();
            try
            {
                for (long count = 0; count < accData.Length; count++)
                {
                    if (accData[count] != pnlData[count])
                    {
                        if (PIFItems != null && PIFItems.Count > 0)
                        {
                            PIFItem item = PIFItems.FirstOrDefault(item1 => (count + offset >= item1.Offset && count + offset <= (item1.Offset + item1.TotalItemSize - 1)));
                            if (item != null)
                            {
                                // Together with the loop increment this moves to the byte after
                                // the item, so each differing item adds one entry.
                                // Example: a difference at byte 8 in a 24-byte item at 0 resumes at
                                // byte 24.
                                count = item.Offset + item.TotalItemSize - 1 - offset;
                                itemNos.Add(item.ItemNumber);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                string err = ex.Message;
            }
            return itemNos.ToArray();
        }

        /// <summary>
        /// Sums SubItemsCount × Size over every item now in the list, giving the first byte after
        /// them; returns 0 when the list is empty.
        /// </summary>
        private long CalculateOffset()
        {
            //Initialize 
            long offset = 0;
            if (items != null && items.Count > 0)
            {
                foreach (PIFItem item in items)
                {
                    offset = offset + (item.SubItemsCount * item.Size);
                }
            }
            return offset;
        }

    }

    /// <summary>
    /// One item from the Items section. Its bytes start at Offset and span TotalItemSize, and it
    /// owns the parameters parsed for its ItemNumber. Its numeric setters are internal, so only
    /// code in this assembly fills them.
    /// </summary>
    public class PIFItem
    {
        public int ItemSerialNo
        {
            get;
            internal set;
        }

        public PIFItem()
		{
            m_PIFParams = new List<PIFParameter>();
		}

        public int ItemNumber
        {
            get;
            set;
        }

        public int SubItemsCount
        {
            get;
            internal set;
        }

        public int ParameterCount
        {
            get { return m_PIFParams.Count; }
        }

        public long Size
        {
            get;
            internal set;
        }

        public long Offset
        {
            get;
            internal set;
        }

        public long TotalItemSize
        {
            get;
            internal set;
        }

        private List<PIFParameter> m_PIFParams;

        /// <summary>
		/// PIFParams Property List.
		/// </summary>
        public List<PIFParameter> PIFParams
		{
            get { return m_PIFParams; }
            set { m_PIFParams = value; }
        }

        /// <summary>
        /// A null parameter is ignored.
        /// </summary>
        public void AddParamter(PIFParameter pifParam)
        {
            if (pifParam != null)
            {
                m_PIFParams.Add(pifParam);
            }
        }

        /// <summary>
        /// Returns the first parameter with this ParamID, or null.
        /// </summary>
        public PIFParameter GetParamInfo(int paramID)
        {            
            PIFParameter prm = m_PIFParams.Find(p => p.ParamID == paramID);
            return prm;
        }
    }

    /// <summary>
    /// One PIFParms line: Offset and MaskValue keep the file's text, while Length holds the parsed
    /// number.
    /// </summary>
    public class PIFParameter
    {
        public int ParamSerialNo
        {
            get;
            set;
        }

        public int ParamNumber
        {
            get;
            set;
        }

        public int ParamID
        {
            get;
            set;
        }

        public string Offset
        {
            get;
            set;
        }

        public long Length
        {
            get;
            set;
        }

        public string MaskValue
        {
            get;
            set;
        }


        public PIFParameter()
        {
        }
    }
}
