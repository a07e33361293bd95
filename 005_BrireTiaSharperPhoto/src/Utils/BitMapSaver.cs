/*
 * Looks up the installed JPEG encoder once and uses it with a single Quality parameter to encode
 * an image into a byte array. SaveJpeg writes that array to a file, replacing any existing file.
 */
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;

namespace BrireTia.SharperPhoto.Utils
{
    /// <summary>
    /// Encodes pictures as JPEG at a given quality (0 to 100), to memory or to a file.
    /// </summary>
    public class BitMapSaver
    {
        /// <summary>
        /// First throws during type initialization if no JPEG encoder is installed.
        /// </summary>
        private static readonly ImageCodecInfo jpegCodec =
            ImageCodecInfo.GetImageEncoders().First(codec => codec.FormatID == ImageFormat.Jpeg.Guid);

        public byte[] EncodeJpeg(Image image, int quality)
        {
            using (var stream = new MemoryStream())
            using (var parameters = new EncoderParameters(1))
            {
                // The Quality parameter must be passed as a long; GDI+ reads it as a 64-bit value.
                parameters.Param[0] = new EncoderParameter(Encoder.Quality, (long)quality);
                image.Save(stream, jpegCodec, parameters);
                return stream.ToArray();
            }
        }

        public void SaveJpeg(Image image, string filePath, int quality)
        {
            File.WriteAllBytes(filePath, this.EncodeJpeg(image, quality));
        }
    }
}
