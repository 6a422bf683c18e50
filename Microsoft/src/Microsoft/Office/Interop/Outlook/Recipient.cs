/*
 * Declares a COM view of an Outlook recipient that exposes only its display name and property
 * accessor.
 */
namespace Microsoft.Office.Interop.Outlook
{
    using System;
    using System.CodeDom.Compiler;
    using System.Runtime;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("00063045-0000-0000-C000-000000000046"), TypeIdentifier]
    public interface Recipient
    {
        /// <summary>
        /// The name comes back from COM as a BSTR and is converted to a managed string.
        /// </summary>
        [DispId(0x3001)]
        string Name { [DispId(0x3001), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0xfafd)]
        PropertyAccessor PropertyAccessor { [DispId(0xfafd), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
