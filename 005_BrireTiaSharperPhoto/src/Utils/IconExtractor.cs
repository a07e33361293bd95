/*
 * Gets the shell icon for a file path at large or small size through SHGetFileInfo. The result is
 * returned as a managed copy, and the shell's handle is released afterwards. Any failure produces
 * null instead of an exception. The one-argument overload asks for the small size.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;

namespace BrireTia.SharperPhoto.Utils
{
    public class IconExtractor
    {
        /// <summary>
        /// Mirrors the native structure that SHGetFileInfo fills; the fixed string lengths 260 and
        /// 80 set its marshalled size.
        /// </summary>
        struct SHFILEINFO
        {
            public IntPtr hIcon;
            public IntPtr iIcon;
            public uint dwAttributes;

            [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
            public string szDisplayName;
            [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 80)]
            public string szTypeName;
        };

        const uint SHGFI_ICON = 0x000000100;     // get icon
        const uint SHGFI_LARGEICON = 0x000000000; // get large icon
        const uint SHGFI_SMALLICON = 0x000000001; // get small icon

        [DllImport("shell32.dll")]
        static extern IntPtr SHGetFileInfo(
            string pszPath,
            uint dwFileAttributes,
            ref SHFILEINFO psfi,
            uint cbSizeFileInfo,
            uint uFlags);

        [DllImport("user32.dll")]
        static extern bool DestroyIcon(IntPtr hIcon);

        public IconExtractor()
        {
        }

        public Icon Extract(string File, IconSize Size)
        {
            Icon ico = null;
            try
            {
                // Only Large adds no size flag; any other IconSize value asks for the small icon.
                // The struct size is passed so the shell knows how much it may fill.
                SHFILEINFO shinfo = new SHFILEINFO();

                if (Size == IconSize.Large)
                    SHGetFileInfo(File, 0, ref shinfo, (uint)Marshal.SizeOf(shinfo), SHGFI_ICON);
                else
                    SHGetFileInfo(File, 0, ref shinfo, (uint)Marshal.SizeOf(shinfo), SHGFI_ICON | SHGFI_SMALLICON);

                // The copy owns its own handle, so the shell's handle is destroyed here.
                ico = (Icon)Icon.FromHandle(shinfo.hIcon).Clone();
                DestroyIcon(shinfo.hIcon);
            }
            catch { }
            // Null when any step inside the try threw, since the empty catch swallows every
            // exception.
            return ico;
        }
        public Icon Extract(string File)
        {
            return Extract(File, IconSize.Small);
        }
    }
}
