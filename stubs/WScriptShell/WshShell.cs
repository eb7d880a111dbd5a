// Stand-in for the "WScript.Shell" COM object (Windows Script Host's WshShell) as
// APP_Launcher InstalacionManager.crearAccesoDirecto reaches it through Interaction.CreateObject and late
// binding: CreateShortcut(path) gives a shortcut whose Save writes a Shell Link (.lnk) file there.
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace WScriptShell
{
    [ProgId("WScript.Shell")]
    public class WshShell
    {
        public WshShortcut CreateShortcut(string pathLink) => new WshShortcut(pathLink);
    }

    public class WshShortcut
    {
        internal WshShortcut(string fullName) { FullName = fullName; }

        public string FullName { get; }
        public string TargetPath { get; set; } = "";
        /// <summary>"file, index", as WScript takes it.</summary>
        public string IconLocation { get; set; } = "";
        public int WindowStyle { get; set; } = 1;

        /// <summary>Writes the shortcut in the Shell Link Binary File Format: header, a LinkInfo
        /// holding the target's local path, and the icon location.</summary>
        public void Save()
        {
            string iconPath = IconLocation;
            int iconIndex = 0;
            int comma = IconLocation.LastIndexOf(',');
            if (comma >= 0 && int.TryParse(IconLocation.Substring(comma + 1).Trim(), out iconIndex))
                iconPath = IconLocation.Substring(0, comma).Trim();

            var ms = new MemoryStream();
            var w = new BinaryWriter(ms);
            const uint HasLinkInfo = 0x02, HasIconLocation = 0x40, IsUnicode = 0x80;
            w.Write(0x4C);
            w.Write(new Guid("00021401-0000-0000-C000-000000000046").ToByteArray());
            w.Write(HasLinkInfo | (iconPath.Length > 0 ? HasIconLocation : 0) | IsUnicode);
            w.Write(0x80);                  // FILE_ATTRIBUTE_NORMAL
            w.Write(new byte[24]);          // creation, access and write times
            w.Write(0);                     // file size
            w.Write(iconIndex);
            w.Write(WindowStyle);           // show command
            w.Write(new byte[10]);          // hot key and reserved

            byte[] basePath = Ansi.GetBytes(TargetPath + "\0");
            const int headerSize = 0x1C, volumeIdSize = 0x11;
            int localBasePathOffset = headerSize + volumeIdSize;
            int suffixOffset = localBasePathOffset + basePath.Length;
            w.Write(suffixOffset + 1);      // LinkInfoSize
            w.Write(headerSize);
            w.Write(1);                     // VolumeIDAndLocalBasePath
            w.Write(headerSize);            // VolumeIDOffset
            w.Write(localBasePathOffset);
            w.Write(0);                     // no network link
            w.Write(suffixOffset);
            w.Write(volumeIdSize);
            w.Write(3);                     // DRIVE_FIXED
            w.Write(0);                     // serial number
            w.Write(0x10);                  // label offset
            w.Write((byte)0);               // empty label
            w.Write(basePath);
            w.Write((byte)0);               // empty common path suffix

            if (iconPath.Length > 0)
            {
                w.Write((ushort)iconPath.Length);
                w.Write(Encoding.Unicode.GetBytes(iconPath));
            }
            w.Write(0);                     // terminal block
            w.Flush();
            File.WriteAllBytes(FullName, ms.ToArray());
        }

        static Encoding Ansi
        {
            get
            {
                try { return Encoding.GetEncoding(1252); }
                catch (Exception) { return Encoding.GetEncoding(28591); }
            }
        }
    }
}
