/*
 * Formats a byte count as kilobytes with one decimal, or as megabytes once it reaches 1024 KB.
 */
namespace BrireTia.SharperPhoto.Utils
{
    class TextUtil
    {
        public static string GetFormattedFileSize(long bytes)
        {
            string fileSize = string.Empty;
            float fileSizeInKB = bytes / (float)1024;

            // For example, 1536 bytes gives "1.5 KB", 0 gives "0.0 KB" and 3,145,728 gives "3.0
            // MB".
            if (fileSizeInKB < 1024)
            {
                fileSize = string.Format("{0} KB", fileSizeInKB.ToString("###,###,##0.0"));
            }
            else
            {
                fileSizeInKB = fileSizeInKB / 1024;
                fileSize = string.Format("{0} MB", fileSizeInKB.ToString("###,###,###.0"));
            }

            return fileSize;
        }
    }
}
