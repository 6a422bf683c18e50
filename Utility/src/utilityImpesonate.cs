/*
 * Runs code under another Windows account by logging it on and impersonating it. The one public
 * method first drops any current impersonation, then obtains a logon token for the given
 * credentials, duplicates it at impersonation level, and wraps it in a WindowsIdentity whose
 * Impersonate result is handed back through a ref parameter. The caller owns that context and ends
 * the impersonation by undoing it. Every failing Win32 step raises a Win32Exception carrying the
 * last error code.
 */
using System;
using System.Linq;
using System.Runtime.InteropServices;
using System.Security.Principal;
using System.Security.Permissions;
using System.ComponentModel;

namespace Utility
{
    public static class utilityImpesonate
    {
        /// <summary>
        /// Logon type and provider values passed to LogonUser: an interactive logon through the
        /// default provider.
        /// </summary>
        const int LOGON32_LOGON_INTERACTIVE = 2;
        const int LOGON32_PROVIDER_DEFAULT = 0;

        //This function is gotten from http://www.pinvoke.net/default.aspx/advapi32/LogonUser.html

        #region Win32 Declarations

        [DllImport("advapi32.dll", SetLastError = true)]
        static extern int LogonUser(
            string lpszUserName,
            string lpszDomain,
            string lpszPassword,
            int dwLogonType,
            int dwLogonProvider,
            ref IntPtr phToken);
        /// <summary>
        /// Returns nonzero on success. Level 2 passed below is SecurityImpersonation, which allows
        /// the duplicate to be used for impersonating on this machine.
        /// </summary>
        [DllImport("advapi32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        private static extern int DuplicateToken(
            IntPtr hToken,
            int impersonationLevel,
            ref IntPtr hNewToken);

        /// <summary>
        /// Ends any impersonation on the current thread, so the logon runs under the process
        /// identity.
        /// </summary>
        [DllImport("advapi32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        private static extern bool RevertToSelf();

        /// <summary>
        /// Releases the raw token handles once the WindowsIdentity has been created or a step has
        /// failed.
        /// </summary>
        [DllImport("kernel32.dll", CharSet = CharSet.Auto)]
        private static extern bool CloseHandle(IntPtr handle);

        #endregion Win32 Declarations

       

        /// <summary>
        /// Either returns true with impersonationContext set, or throws; false is never returned.
        /// </summary>
        public static bool ImpersonateValidUser(string userName, string domain, string password, 
            ref WindowsImpersonationContext impersonationContext)
        {
            WindowsIdentity tempWindowsIdentity = null;

            //Contains the impersonation token.
            IntPtr token = IntPtr.Zero;

            //Receives a primary token for the specified principal.
            IntPtr tokenDuplicate = IntPtr.Zero;

            try
            {
                // The three steps must run in this order. Each later step needs the previous one
                // to succeed, and a failure at any point throws before impersonation starts.
                if (RevertToSelf())
                {
                    if (LogonUser(userName, domain, password, LOGON32_LOGON_INTERACTIVE, LOGON32_PROVIDER_DEFAULT, ref token) != 0)
                    {
                        if (DuplicateToken(token, 2, ref tokenDuplicate) != 0)
                        {
                            tempWindowsIdentity = new WindowsIdentity(tokenDuplicate);
                            impersonationContext = tempWindowsIdentity.Impersonate();
                        }
                        else
                        {
                            throw new Win32Exception(Marshal.GetLastWin32Error());
                        }
                    }
                    else
                    {
                        throw new Win32Exception(Marshal.GetLastWin32Error());
                    }
                }
                else
                {
                    throw new Win32Exception(Marshal.GetLastWin32Error());
                }
            }
            finally
            {
                // Both handles are closed on success and on failure; a handle still at IntPtr.Zero
                // was never opened and is skipped.
                if (token != IntPtr.Zero)
                    CloseHandle(token);

                if (tokenDuplicate != IntPtr.Zero)
                    CloseHandle(tokenDuplicate);
            }

            return true;
        }
    }
}
