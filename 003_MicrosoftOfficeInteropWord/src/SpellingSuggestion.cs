/*
 * Declares a COM interface that lets .NET code read the properties of a Word spelling suggestion.
 * Each getter is implemented by the runtime and bound to its DispId.
 */
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Dual means callers can reach the members through either IDispatch or the vtable.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual)]
    [Guid("000209AB-0000-0000-C000-000000000046")]
    [ComImport]
    [DefaultMember("Name")]
    public interface SpellingSuggestion
    {
        [DispId(1000)]
        Application Application { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] [DispId(1000)] get; }

        [DispId(1001)]
        int Creator { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1001)] get; }

        [DispId(1002)]
        object Parent { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1002)] [return: MarshalAs(UnmanagedType.IDispatch)] get; }
        /// <summary>
        /// DispId 0 together with DefaultMember makes Name the value a late-bound caller gets when
        /// it reads the object itself.
        /// </summary>
        [DispId(0)]
        string Name { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }
}
