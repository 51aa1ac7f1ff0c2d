/*
 * Helpers that turn hex text into bytes and compute a one-byte checksum.
 */
using System;

namespace RPSCellular
{
    static class Util
    {
        public static byte[] StringToByteArray(String hex, int len)
        {
            // Left-pads with zeros to len, so "ABC" with len 4 becomes "0ABC" and yields 0x0A,
            // 0xBC; an odd final length throws.
            while (hex.Length < len)
            {
                hex = String.Format("0{0}", hex); 
            }

            if ((hex.Length) % 2 == 1)
            {
                throw new Exception("The binary key cannot have an odd number of digits");
            }

            byte[] arr = new byte[hex.Length >> 1];

            for (int i = 0; i < (hex.Length >> 1); ++i)
            {
                string strTemp = hex.Substring(i * 2, 2);
                arr[i] = byte.Parse(strTemp, System.Globalization.NumberStyles.HexNumber);
            }

            return arr;
        }


        public static byte CalculateChkSum(Byte[] message)
        {
            // Sums every byte with wraparound, then subtracts from 0xFF: {0x10, 0xF5} sums to
            // 0x105, keeps 0x05 and gives 0xFA.
            byte checkSum = 0;
            foreach (byte b in message)
            {
                checkSum = (byte)(checkSum + b);
            }

            //TRUNCATE
            checkSum = (byte)((checkSum) & 0xFF);

            //NOTTING
            byte checkSumAnswer = (byte)(0xFF - checkSum);
            return checkSumAnswer;
        }
    }
}
