/*
 * Mirrors the native layout field by field, in order, so the struct can be passed directly to the
 * kernel32 call.
 */
using System.Runtime.InteropServices;

namespace Utility
{
    // Struttura di GetVersionEx (kernel32) usata da clsUtilitySecurity.
    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Auto)]
    public struct OSVERSIONINFOEX
    {
        /// <summary>
        /// Must hold the struct's marshalled size, for example from Marshal.SizeOf, before the
        /// call.
        /// </summary>
        public int dwOSVersionInfoSize;
        public int dwMajorVersion;
        public int dwMinorVersion;
        public int dwBuildNumber;
        public int dwPlatformId;
        /// <summary>
        /// Marshalled inline as a fixed buffer of 128 characters, whose width is set by
        /// CharSet.Auto.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 128)]
        public string szCSDVersion;
        public short wServicePackMajor;
        public short wServicePackMinor;
        public short wSuiteMask;
        public byte wProductType;
        public byte wReserved;
    }
}
