/*
 * Declares a COM interface that gives .NET code access to a chart's trendline collection, with
 * missing-XML-doc warnings turned off. Every member is an `InternalCall` stub that the runtime
 * forwards to the COM object. Lookups go through the `Index` VARIANT, new items come from `Add`,
 * and `foreach` works through a custom marshaler.
 */
#pragma warning disable 1591

namespace Microsoft.Office.Interop.Word
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Because the interface is dual and `ComImport`, the order of its members must match the type
    /// library's vtable, so reordering or inserting members would misroute calls.
    /// </summary>
    [Guid("54b7061a-d56c-40e5-b85b-58146446c782")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual)]
    [ComImport()]
    public interface Trendlines : System.Collections.IEnumerable
    {
        
        [DispId(150)]
        object Parent
        {
            // Marshaled as `IDispatch`, so callers get a late-bound object and must cast it
            // themselves.
            [return: MarshalAs(UnmanagedType.IDispatch)]
            [DispId(150)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// Each optional parameter is passed as a VARIANT, and a caller who omits one sends a
        /// missing value. `Type` alone has a default, `xlLinear`.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(181)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        Trendline Add([In, Optional, DefaultParameterValue(XlTrendlineType.xlLinear)] XlTrendlineType Type, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Order, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Period, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Forward, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Backward, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Intercept, [In, Optional, MarshalAs(UnmanagedType.Struct)] object DisplayEquation, [In, Optional, MarshalAs(UnmanagedType.Struct)] object DisplayRSquared, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Name);
        
        [DispId(118)]
        int Count
        {
            [DispId(118)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// With DispId 0 this is the default member, so `Index` can be any value that marshals to a
        /// VARIANT.
        /// </summary>
        [DispId(0)]
        Trendline this[[In, Optional, MarshalAs(UnmanagedType.Struct)] object Index]
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            [DispId(0)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// DispId -4 fetches the COM enumerator, and the custom marshaler turns it into a .NET
        /// `IEnumerator`; `new` hides the inherited method so `foreach` uses this one.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [DispId(-4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        new System.Collections.IEnumerator GetEnumerator();
        
        [DispId(148)]
        object Application
        {
            [return: MarshalAs(UnmanagedType.IDispatch)]
            [DispId(148)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
        }
        
        [DispId(149)]
        int Creator
        {
            [DispId(149)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// Takes the same VARIANT `Index` as the indexer but is hidden from browsing.
        /// </summary>
        [DispId(1610743815)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        Trendline _Default([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index);
    }
}
