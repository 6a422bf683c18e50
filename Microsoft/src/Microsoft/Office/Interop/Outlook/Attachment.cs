/*
 * Declares a COM view of an Outlook attachment that can only read its file name and save the
 * attachment to a path.
 */
namespace Microsoft.Office.Interop.Outlook
{
    using System;
    using System.CodeDom.Compiler;
    using System.Runtime;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("00063007-0000-0000-C000-000000000046"), TypeIdentifier]
    public interface Attachment
    {
        [DispId(0x3704)]
        string FileName { [DispId(0x3704), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.BStr)] get; }
        
        /// <summary>
        /// Path is passed to the COM object as a BSTR, and the file is written there.
        /// </summary>
        [DispId(0x68), MethodImpl(MethodImplOptions.InternalCall)]
        void SaveAsFile([In, MarshalAs(UnmanagedType.BStr)] string Path);
    }
}
