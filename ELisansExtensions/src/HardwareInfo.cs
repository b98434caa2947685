using ELisansController;
using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace ELisansExtensions
{
    /// <summary>
    /// The machine's identity for the licence service: the volume the program runs from, read with
    /// <see cref="ApiBinds.GetVolumeInformation"/>, and the machine's name and system.
    /// </summary>
    public static class HardwareInfo
    {
        public static HwInfo GetAll()
        {
            uint serial;
            string name, fs;
            ReadVolume(out name, out serial, out fs);
            return new HwInfo
            {
                MachineName = Environment.MachineName,
                VolumeName = name,
                VolumeSerial = serial.ToString("X8"),
                FileSystem = fs,
                OSVersion = Environment.OSVersion.ToString()
            };
        }

        /// <summary>The serial number of the program's volume, as 8 hex digits.</summary>
        public static string GetVolumeInfo()
        {
            uint serial;
            string name, fs;
            ReadVolume(out name, out serial, out fs);
            return serial.ToString("X8");
        }

        private static void ReadVolume(out string name, out uint serial, out string fs)
        {
            var volumeName = new StringBuilder(261);
            var fsName = new StringBuilder(261);
            uint maxLength, flags;
            var root = Path.GetPathRoot(AppDomain.CurrentDomain.BaseDirectory);
            if (!ApiBinds.GetVolumeInformation(root, volumeName, (uint)volumeName.Capacity, out serial, out maxLength, out flags, fsName, (uint)fsName.Capacity))
                throw new Win32Exception(Marshal.GetLastWin32Error());
            name = volumeName.ToString();
            fs = fsName.ToString();
        }
    }
}
