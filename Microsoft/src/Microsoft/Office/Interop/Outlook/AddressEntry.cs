/*
 * Declares a minimal COM view of an Outlook address entry that exposes its Exchange user, its user
 * type and its property accessor.
 */
namespace Microsoft.Office.Interop.Outlook
{
    using System;
    using System.CodeDom.Compiler;
    using System.Runtime;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("0006304B-0000-0000-C000-000000000046"), TypeIdentifier]
    public interface AddressEntry
    {
        /// <summary>
        /// Each member has no managed body; the call is forwarded to the COM object by its DispId.
        /// </summary>
        [DispId(0xfaf1), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
        ExchangeUser GetExchangeUser();

        [DispId(0xfaf2)]
        OlAddressEntryUserType AddressEntryUserType { [DispId(0xfaf2), MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(0xfafd)]
        PropertyAccessor PropertyAccessor { [DispId(0xfafd), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
