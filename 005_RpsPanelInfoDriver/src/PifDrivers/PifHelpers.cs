using System;
using System.Text;

namespace Rps.PanelInfoDriver.PifDrivers
{
    public static class PifHelpers
    {
        /// <summary>
        /// One upper-case hex digit a nibble, high nibble first: { 0x12, 0x3F } gives "123F". An
        /// unused digit is F, which the callers trim from passcodes.
        /// </summary>
        public static string NibblesToHexChars(byte[] bytes)
        {
            return BitConverter.ToString(bytes).Replace("-", string.Empty);
        }
    }

    /// <summary>
    /// Text packed six bits a character, high bits first, so 12 bytes hold 16 characters. Each
    /// value 0-63 stands for ASCII 32-95 (space to underscore); zero bytes read as spaces.
    /// </summary>
    public class PackedString
    {
        private readonly byte[] _bytes;

        public PackedString(byte[] bytes)
        {
            _bytes = bytes;
        }

        public override string ToString()
        {
            var text = new StringBuilder();
            for (int bit = 0; bit + 6 <= _bytes.Length * 8; bit += 6)
            {
                int value = 0;
                for (int i = bit; i < bit + 6; i++)
                {
                    value = (value << 1) | ((_bytes[i / 8] >> (7 - i % 8)) & 1);
                }
                text.Append((char)(' ' + value));
            }
            return text.ToString();
        }
    }
}
