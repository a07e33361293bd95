/*
 * Scans HTML text for img tags, bare or wrapped in an anchor, and turns each one whose src names
 * an existing local picture file into an ImageItem holding its loaded Bitmap and file details.
 * ExtractImageFiles walks the regex matches, and each tag goes through
 * CreateImageItemFromImageTag, which gets the path from ExtractFilePathFromHtmlTag and loads it
 * with ReadBitMap. For an anchor-wrapped image whose href also names an existing file, that file
 * becomes the item's source path.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using BrireTia.SharperPhoto.Models;
using System.Drawing;
using System.IO;

namespace BrireTia.SharperPhoto.Utils
{
    class ImageExtractor
    {
        /// <summary>
        /// RegexOptions value when running a regular expression
        /// </summary>
        private const RegexOptions RXO_DEFAULTS =
            RegexOptions.IgnoreCase | RegexOptions.Compiled | RegexOptions.IgnorePatternWhitespace;

        public List<ImageItem> ExtractImageFiles(string htmlText)
        {
            List<ImageItem> imageItems = new List<ImageItem>();
            // The first alternative splits an anchor into its opening text (group 1), "href="
            // (group 2), the attribute text that follows (group 3) and everything from its closing
            // bracket through </a>, inner img included (group 4); the second alternative is a bare
            // img tag.
            Regex regexImg = new Regex(@"(<a[^>]*)(href\s*=)([^>]*?)(>\s*<img[^>]*>(.*?)(</img>)?</a>)|<img[^>]+>", 
                RegexOptions.IgnoreCase | RegexOptions.Multiline | RegexOptions.CultureInvariant);

            Match match = regexImg.Match(htmlText);

            while (match.Success)
            {
                // An anchor match begins with "<a", so it fails this test and falls to the href
                // branch.
                if (CheckIsImageTag(match.Value))
                {
                    ImageItem imageItem = CreateImageItemFromImageTag(match.Value);

                    if (imageItem != null)
                        imageItems.Add(imageItem);
                }
                else if (match.Groups.Count > 4 && !string.IsNullOrEmpty(match.Groups[2].Value) && match.Groups[2].Value.Trim().ToLower().StartsWith("href"))
                {
                    // Group 4 contains the inner img tag, so the src read from it is the image's
                    // own.
                    ImageItem imageItem = CreateImageItemFromImageTag(match.Groups[4].Value);

                    if (imageItem != null)
                    {
                        // When the href doesn't name an existing file, SourceFilePath stays as the
                        // constructor set it.
                        string hrefFilePath = ExtractFilePathFromHtmlTag(match.Value, "href");
                        if(File.Exists(hrefFilePath))
                        {
                            imageItem.SourceFilePath = hrefFilePath;
                        }

                        imageItems.Add(imageItem);
                    }
                }


                // Matching resumes after the current match, so an img inside an anchor is not
                // found again as a bare tag.
                match = match.NextMatch();
            }

            return imageItems;
        }

        private bool CheckIsImageTag(string htmlImageTag)
        {
            // Leading '<', '>' and spaces are stripped before the case-insensitive "img" test:
            // "<IMG src=...>" passes, "<a href=...>" fails.
            return !string.IsNullOrEmpty(htmlImageTag)
                && (htmlImageTag.TrimStart(new char[] { '>', '<', ' ' })).Trim().StartsWith("img", true, null);

        }

        private ImageItem CreateImageItemFromImageTag(string imageTag)
        {
            ImageItem imageItem = null;

            //Extract the file path from the tag
            string filePath = ExtractFilePathFromHtmlTag(imageTag, "src");

            // Only existing local pictures give an item. A remote URL, a missing src or a file that
            // is not a picture returns null and is skipped.
            if (!string.IsNullOrEmpty(filePath) && File.Exists(filePath))
            {
                FileInfo fi = new FileInfo(filePath);

                // For example ".PNG" becomes "png".
                string ext = fi.Extension.Trim(new char[] { '.' }).Trim().ToLower();

                Bitmap bmp = ReadBitMap(filePath);
                if (bmp == null)
                {
                    return null;
                }

                //Create an ImageItem for the image that was successfully extracted
                imageItem = new ImageItem(filePath, fi.Name, fi.Length);
                imageItem.FileExtension = ext;
                imageItem.BitMapImage = bmp;
                imageItem.LastWriteTime = fi.LastWriteTimeUtc;
            }

            return imageItem;
        }

        public static Bitmap ReadBitMap(string path)
        {
            // The bytes are copied into memory so the file is not held open. The stream is not
            // disposed because the Bitmap reads from it. A file that GDI+ can't read as a picture
            // gives null.
            byte[] bitMapByte = File.ReadAllBytes(path);
            MemoryStream ms = new MemoryStream(bitMapByte, false);
            Bitmap result;
            try
            {
                // Only ArgumentException is caught; failures from File.ReadAllBytes, such as a
                // missing file, reach the caller.
                result = new Bitmap(ms);
            }
            catch (ArgumentException)
            {
                return null;
            }
            return result;
        }

        private string ExtractFilePathFromHtmlTag(string htmlTag, string attribute)
        {
            string filePath = string.Empty;
            // Matches the attribute name, optional spaces, '=', optional spaces, then a
            // double-quoted value; single-quoted or unquoted values don't match and give an empty
            // string.
            string rxImg = "("+attribute+")[\\s]*=[\\s]*(\"[^\"]*\")";

            Regex regex = new Regex(rxImg, RegexOptions.IgnoreCase | RegexOptions.Multiline | RegexOptions.CultureInvariant);
            Match match = regex.Match(htmlTag);

            if (match.Success)
            {
                filePath = match.Value.TrimEnd(new char[] { '"' });

                int pos;
                if ((pos = filePath.IndexOf('"')) > -1 && (pos + 1) < filePath.Length)
                    filePath = filePath.Substring(pos + 1);

                string fileUriPrefix = "file:///";

                if (filePath.StartsWith(fileUriPrefix) && filePath.Length > fileUriPrefix.Length)
                {
                    filePath = filePath.Substring(fileUriPrefix.Length);
                }
            }

            return filePath;
        }
    }
}
