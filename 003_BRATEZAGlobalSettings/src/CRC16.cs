namespace BRATEZA.GlobalSettings
{
    /// <summary>
    /// CRC-16 with the CCITT polynomial 0x1021, most significant bit first. CUtility.GetCRC seeds
    /// it with 0x1D0F (7439), the AUG-CCITT form: "123456789" gives 0xE5CC.
    /// </summary>
    public class CRC16
    {
        /// <summary>
        /// One step: folds byte b into nPrevCRC; only the low 16 bits of nPrevCRC count.
        /// </summary>
        public void CalcCRC16GV4(int nPrevCRC, byte b, out int nNewCRC)
        {
            int nCRC = (nPrevCRC ^ (b << 8)) & 0xFFFF;
            for (int nBit = 0; nBit < 8; nBit++)
            {
                nCRC = (nCRC & 0x8000) != 0 ? ((nCRC << 1) ^ 0x1021) & 0xFFFF : (nCRC << 1) & 0xFFFF;
            }
            nNewCRC = nCRC;
        }
    }
}
