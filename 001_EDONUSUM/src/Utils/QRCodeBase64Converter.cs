using QRCoder;

namespace E_DONUSUM.Utils
{
    public static class QRCodeBase64Converter
    {
        /// <summary>
        /// Returns the QR code of the text as a PNG image in base64.
        /// </summary>
        public static string Convert(string text)
        {
            byte[] png = PngByteQRCodeHelper.GetQRCode(text ?? string.Empty, QRCodeGenerator.ECCLevel.M, 5);
            return System.Convert.ToBase64String(png);
        }
    }
}
