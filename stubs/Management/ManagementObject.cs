// Stand-in for System.Management.ManagementObject (a WMI object): this machine has no WMI, and Mono's System.Management throws
// NotImplementedException. The suite asks only for the VolumeSerialNumber of Win32_LogicalDisk "C:", the system's volume: here
// it is the volume holding the root file system, and its serial is the file-system id of statfs(2) (the ID `stat -f /` shows),
// given as Windows gives a volume serial: its low 32 bits (the kernel's first fsid word) in 8 uppercase hex digits.
using Mono.Unix;
using Mono.Unix.Native;

namespace System.Management
{
    public class ManagementObject
    {
        private string volumeSerialNumber;

        public ManagementObject(string path)
        {
        }

        public void Get()
        {
            Statvfs volume;
            UnixMarshal.ThrowExceptionForLastErrorIf(Syscall.statvfs("/", out volume));
            volumeSerialNumber = ((uint)volume.f_fsid).ToString("X8");
        }

        public object this[string propertyName]
        {
            get
            {
                if (propertyName != "VolumeSerialNumber")
                    throw new NotSupportedException(propertyName);
                return volumeSerialNumber;
            }
        }
    }
}
