/*
 * Declares the managed view of two COM dispatch interfaces, whose methods a COM caller reaches by
 * dispatch id, plus delegate types whose signatures copy some of those methods. ApplicationEvents3
 * repeats every member of ApplicationEvents2 with the same ids and parameter lists, then adds ids
 * 15 through 25. The runtime supplies every method body, so nothing here holds state or needs a
 * call order. Arguments arrive as COM interface pointers or by-reference flags and counters.
 */
namespace Microsoft.Office.Interop.Word
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
 
 
    /// <summary>
    /// InterfaceIsIDispatch routes calls through IDispatch, where each member is matched by its
    /// DispId rather than its position. The ids here run 1 to 4 and then 6 to 14, so reordering
    /// members is harmless but editing an id is not. The Guid is the identity COM compares against,
    /// so it must stay exactly as written.
    /// </summary>
    [ComImport, Guid("000209FE-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FHidden)]
    public interface ApplicationEvents2
    {
        /// <summary>
        /// FRestricted and FHidden only mark Startup in type library metadata; its DispId of 1
        /// still binds it like any other member.
        /// </summary>
        [DispId(1), TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Startup();
        /// <summary>
        /// PreserveSig keeps the declared void signature as is, with no HRESULT turned into an
        /// exception. InternalCall means the runtime provides the body, which is why no member here
        /// has one.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void Quit();
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DocumentChange();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        void DocumentOpen([In, MarshalAs(UnmanagedType.Interface)] Document Doc);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        void DocumentBeforeClose([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] ref bool Cancel);
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DocumentBeforePrint([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] ref bool Cancel);
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DocumentBeforeSave([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] ref bool SaveAsUI, [In] ref bool Cancel);
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void NewDocument([In, MarshalAs(UnmanagedType.Interface)] Document Doc);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void WindowActivate([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In, MarshalAs(UnmanagedType.Interface)] Window Wn);
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void WindowDeactivate([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In, MarshalAs(UnmanagedType.Interface)] Window Wn);
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void WindowSelectionChange([In, MarshalAs(UnmanagedType.Interface)] Selection Sel);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
        void WindowBeforeRightClick([In, MarshalAs(UnmanagedType.Interface)] Selection Sel, [In] ref bool Cancel);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
        void WindowBeforeDoubleClick([In, MarshalAs(UnmanagedType.Interface)] Selection Sel, [In] ref bool Cancel);
    }
 
    /// <summary>
    /// This interface has its own Guid, so it is a distinct COM identity even though ids 1 to 14
    /// repeat ApplicationEvents2 member for member.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FHidden), ComImport, Guid("00020A00-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ApplicationEvents3
    {
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void Startup();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void Quit();
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DocumentChange();
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DocumentOpen([In, MarshalAs(UnmanagedType.Interface)] Document Doc);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        void DocumentBeforeClose([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] ref bool Cancel);
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DocumentBeforePrint([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] ref bool Cancel);
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DocumentBeforeSave([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] ref bool SaveAsUI, [In] ref bool Cancel);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        void NewDocument([In, MarshalAs(UnmanagedType.Interface)] Document Doc);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void WindowActivate([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In, MarshalAs(UnmanagedType.Interface)] Window Wn);
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void WindowDeactivate([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In, MarshalAs(UnmanagedType.Interface)] Window Wn);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
        void WindowSelectionChange([In, MarshalAs(UnmanagedType.Interface)] Selection Sel);
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void WindowBeforeRightClick([In, MarshalAs(UnmanagedType.Interface)] Selection Sel, [In] ref bool Cancel);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
        void WindowBeforeDoubleClick([In, MarshalAs(UnmanagedType.Interface)] Selection Sel, [In] ref bool Cancel);
        [DispId(15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void EPostagePropertyDialog([In, MarshalAs(UnmanagedType.Interface)] Document Doc);
        /// <summary>
        /// 0x10 is 16, so the hex ids carry on directly from the decimal 15 above.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x10)]
        void EPostageInsert([In, MarshalAs(UnmanagedType.Interface)] Document Doc);
        [DispId(0x11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void MailMergeAfterMerge([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In, MarshalAs(UnmanagedType.Interface)] Document DocResult);
        [DispId(0x12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void MailMergeAfterRecordMerge([In, MarshalAs(UnmanagedType.Interface)] Document Doc);
        /// <summary>
        /// StartRecord and EndRecord are plain ints passed by value, so Cancel is the only
        /// by-reference argument here.
        /// </summary>
        [DispId(0x13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void MailMergeBeforeMerge([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] int StartRecord, [In] int EndRecord, [In] ref bool Cancel);
        /// <summary>
        /// DispId(20) is written in decimal, but 20 is 0x14, so 0x13, 20 and 0x15 form the unbroken
        /// run 19, 20, 21.
        /// </summary>
        [DispId(20), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void MailMergeBeforeRecordMerge([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] ref bool Cancel);
        [DispId(0x15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void MailMergeDataSourceLoad([In, MarshalAs(UnmanagedType.Interface)] Document Doc);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x16)]
        void MailMergeDataSourceValidate([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] ref bool Handled);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x17)]
        void MailMergeWizardSendToCustom([In, MarshalAs(UnmanagedType.Interface)] Document Doc);
        /// <summary>
        /// FromState and ToState are by-reference ints, alongside the Handled flag.
        /// </summary>
        [DispId(0x18), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void MailMergeWizardStateChange([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] ref int FromState, [In] ref int ToState, [In] ref bool Handled);
        /// <summary>
        /// 0x19 is 25, the highest id in either interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x19)]
        void WindowSize([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In, MarshalAs(UnmanagedType.Interface)] Window Wn);
    }
 
    /// <summary>
    /// ComVisible(false) keeps these delegate types out of what COM sees from the assembly. This
    /// parameterless signature matches DocumentChange at DispId 3.
    /// </summary>
    [ComVisible(false)]
    public delegate void ApplicationEvents2_DocumentChangeEventHandler();
 
    /// <summary>
    /// Parameterless, matching Quit at DispId 2 in ApplicationEvents2.
    /// </summary>
    [ComVisible(false)]
    public delegate void ApplicationEvents2_QuitEventHandler();
 
    /// <summary>
    /// Parameterless, matching Startup at DispId 1.
    /// </summary>
    [ComVisible(false)]
    public delegate void ApplicationEvents2_StartupEventHandler();
 
    /// <summary>
    /// Same shape as the ApplicationEvents2 version, but a separate type, so the two cannot be
    /// assigned to each other.
    /// </summary>
    [ComVisible(false)]
    public delegate void ApplicationEvents3_DocumentChangeEventHandler();
 
    /// <summary>
    /// The parameter list, including the marshalling attributes, copies MailMergeBeforeMerge at
    /// 0x13, so a method of this type can be used wherever that member's argument order is
    /// expected.
    /// </summary>
    [ComVisible(false)]
    public delegate void ApplicationEvents3_MailMergeBeforeMergeEventHandler([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] int StartRecord, [In] int EndRecord, [In] ref bool Cancel);
 
    /// <summary>
    /// Copies MailMergeWizardStateChange at 0x18, keeping all three by-reference parameters in the
    /// same order.
    /// </summary>
    [ComVisible(false)]
    public delegate void ApplicationEvents3_MailMergeWizardStateChangeEventHandler([In, MarshalAs(UnmanagedType.Interface)] Document Doc, [In] ref int FromState, [In] ref int ToState, [In] ref bool Handled);
 
    /// <summary>
    /// Parameterless, matching Quit at DispId 2 in ApplicationEvents3.
    /// </summary>
    [ComVisible(false)]
    public delegate void ApplicationEvents3_QuitEventHandler();
 
    /// <summary>
    /// Parameterless, matching the restricted Startup at DispId 1 in ApplicationEvents3.
    /// </summary>
    [ComVisible(false)]
    public delegate void ApplicationEvents3_StartupEventHandler();
}
