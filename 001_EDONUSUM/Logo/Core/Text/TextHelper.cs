using System.Numerics;

namespace Logo.Core.Text
{
    public class TextHelper
    {
        /// <summary>
        /// Adds one to the trailing number and keeps the prefix and the width:
        /// "IRS000041" gives "IRS000042". Text without a trailing number gets "1" appended.
        /// </summary>
        public string IncrementText(string text)
        {
            text = text ?? string.Empty;
            int start = text.Length;
            while (start > 0 && char.IsDigit(text[start - 1]) && text[start - 1] < 128)
                start--;
            if (start == text.Length)
                return text + "1";
            string digits = text.Substring(start);
            return text.Substring(0, start) + (BigInteger.Parse(digits) + 1).ToString().PadLeft(digits.Length, '0');
        }
    }
}
