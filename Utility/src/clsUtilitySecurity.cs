using System;
using System.Management;
using System.Net.NetworkInformation;
using System.Runtime.InteropServices;

namespace Utility
{
    public class clsUtilitySecurity
    {
        [DllImport("kernel32.dll")]
        private static extern bool GetVersionEx(ref OSVERSIONINFOEX osVersionInfo);

        [DllImport("shlwapi.dll", SetLastError = true, EntryPoint = "#437")]
        private static extern bool IsOS(int os);

        // verifica se il sistema operativo su cui e' in esecuzione il programma e' un server
        const int OS_ANYSERVER = 29;

        /// <summary>
        /// questa funzione serve a restituire l'id di un hard disk
        /// </summary>
        /// <returns>l'id di un hard disk</returns>
        public static string getIDMacchina()
        {
            string hdId = "C";
            string hdidRestituito = string.Empty;
            try
            {
                ManagementObject disk = new ManagementObject("win32_logicaldisk.deviceid=\"" + hdId + ":\"");
                disk.Get();
                hdidRestituito = disk["VolumeSerialNumber"].ToString();
            }
            catch (Exception ex)
            {
                return ex.ToString();
            }

            return hdidRestituito;
        }

        /// <summary>
        /// Metodo per la lettura del nome della macchina
        /// </summary>
        /// <returns>stringa con il nome</returns>
        public static string getNomeMacchina()
        {
            try
            {
                return System.Environment.MachineName;
            }
            catch (Exception ex)
            {
                return ex.ToString();
            }
        }

        public static bool checkOperatingSystemServer()
        {
            try
            {
                return IsOS(OS_ANYSERVER);
            }
            catch (DllNotFoundException)
            {
                // shlwapi.dll c'è solo su Windows: altrove il sistema non è un Windows Server
                return false;
            }
        }

        public static bool checkOperatingSystemServer_old()
        {
            try
            {
                OperatingSystem OSInfo = Environment.OSVersion;

                OSVERSIONINFOEX osVersionInfo = new OSVERSIONINFOEX();
                osVersionInfo.dwOSVersionInfoSize = Marshal.SizeOf(typeof(OSVERSIONINFOEX));
                // Get our OSVERSIONINFOEX
                GetVersionEx(ref osVersionInfo);
                // Get our build numbers.
                int MajorVer = OSInfo.Version.Major;
                int MinorVer = OSInfo.Version.Minor;
                PlatformID PlatID = OSInfo.Platform;

                //1 for workstation
                //2 for a domain controller
                //3 for a server
                if (PlatID == PlatformID.Win32NT)
                {
                    byte ProdType = osVersionInfo.wProductType;
                    switch (MajorVer)
                    {
                        case 3:				// Version 3.51
                            return true;

                        case 4:
                            switch (ProdType)
                            {
                                case 1:		// Version 4.0 Workstation
                                    return true;
                                case 3:		// Version 4.0 Server
                                    return true;
                            }
                            break;

                        case 5:				// Version 5.X
                            switch (MinorVer)
                            {
                                case 0:		// Version 5.0 Windows 2000 Professional  
                                    return true;
                                case 1:		// Version 5.1 Windows XP
                                    return false;
                                case 2:		// Version 5.2 Windows Server 2003
                                    return true;
                            }
                            break;

                        case 6:				// Version 6.X
                            switch (MinorVer)
                            {
                                case 0:
                                    switch (ProdType)
                                    {
                                        case 1:		// Version 6.0 Desktop Client Operating System
                                            return false;
                                        case 3:		// Version 6.0 Server
                                            return true;
                                    }
                                    break;
                                case 1:
                                    switch (ProdType)
                                    {
                                        case 1:		// Version 6.1 Desktop Client Operating System
                                            return false;
                                        case 0:		// Version 6.1 Desktop Client Operating System
                                            return false;
                                        case 3:		// Version 6.1 Server
                                            return true;
                                    }
                                    break;
                                case 2:
                                    switch (ProdType)
                                    {
                                        case 0:		// Version 6.2 Desktop Client Operating System
                                            return false;
                                        case 1:		// Version 6.2 Desktop Client Operating System
                                            return false;
                                        case 3:		// Version 6.2 Server
                                            return true;
                                    }
                                    break;
                                case 3:		// Version 6.X
                                    switch (ProdType)
                                    {
                                        case 1:		// Version 6.3 Desktop Client Operating System
                                            return false;
                                    }
                                    break;
                            }
                            break;

                        case 10:			// Version 10
                            return false;
                    }
                }

                return true;
            }
            catch (Exception)
            {
                throw;
            }
        }
    }
}
