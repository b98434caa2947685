/*
 * Exposes a P/Invoke binding to the Win32 volume query for other code.
 */
using System;
using System.Text;
using System.Runtime.InteropServices;

namespace ELisansExtensions
{
    public static class ApiBinds
    {
        /// <summary>
        /// Each StringBuilder needs capacity at least its paired size argument.
        /// </summary>
        [DllImport("kernel32.dll", CharSet = CharSet.Auto)]
        public static extern Boolean GetVolumeInformation(
            String Volume,
            StringBuilder VolumeName,
            UInt32 VolumeNameSize,
            out UInt32 SerialNumber,
            out UInt32 MaximumComponentLength,
            out UInt32 flags,
            StringBuilder fs,
            UInt32 fs_size);
    }
}
