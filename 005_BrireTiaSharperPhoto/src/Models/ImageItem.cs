/*
 * Holds one image's file path, name and size, which are fixed at construction, plus editing state
 * that can be set later: a JPEG quality starting at 100, the original and modified bitmaps, the
 * modified size, the extension, the last write time and an optional source path.
 */
using System;
using System.Drawing;

namespace BrireTia.SharperPhoto.Models
{
    public class ImageItem
    {
        public string FilePath { get; private set; }

        public string FileName { get; private set; }

        public long FileSize { get; private set; }

        public int Quality { get; set; }

        public Bitmap ModifiedBitMapImage { get; set; }

        public long ModifiedBitMapSize { get; set; }

        public Bitmap BitMapImage { get; set; }

        public string FileExtension { get; set; }

        public DateTime LastWriteTime { get; set; }

        public string SourceFilePath { get; set; }

        public ImageItem(string fullFilePath, string fileName, long fileSize)
        {
            this.FilePath = fullFilePath;
            this.FileName = fileName;
            this.FileSize = fileSize;
            this.Quality = 100;
        }

        public ImageItem(string fullFilePath, string fileName, long fileSize, string sourceFilePath)
            :this (fullFilePath, fileName, fileSize)
        {
            this.SourceFilePath = sourceFilePath;
        }

    }
}
