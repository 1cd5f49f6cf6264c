/*
 * Declares three layers of the event plumbing: dispatch interfaces that the sinks implement and
 * the source calls, managed _Event interfaces that hosts call to add and remove handlers, and
 * delegate types for those handlers. ComEventInterface on each _Event interface pairs a source
 * interface with a provider class. A host reads that attribute, creates the provider with the
 * source object and calls its add methods, as Program does for ApplicationEvents2_Event. The
 * provider then advises a sink on the connection point found by the source interface's Guid, and
 * the sink forwards each callback to the stored delegate.
 */
namespace Microsoft.Office.Interop.Word
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Event interfaces that the sink helpers implement. Each Guid is the interface ID that its
    /// provider's Init asks the source's connection point for.
    /// </summary>
    [ComImport, Guid("000209F7-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ApplicationEvents
    {
    }

    /// <summary>
    /// InterfaceIsIDispatch exposes this to COM as a dispatch-only interface, so the source reaches
    /// a sink's methods through IDispatch rather than through a vtable.
    /// </summary>
    [ComImport, Guid("000209F6-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface DocumentEvents
    {
        /// <summary>
        /// New, Open and Close carry no arguments, so their handlers learn only that the event
        /// fired.
        /// </summary>
        void New();
        void Open();
        void Close();
    }

    /// <summary>
    /// DocumentEvents2 starts with the same three methods as DocumentEvents but has its own Guid,
    /// so its provider looks up a different connection point on the source than the DocumentEvents
    /// provider does.
    /// </summary>
    [ComImport, Guid("00020A02-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface DocumentEvents2
    {
        void New();
        void Open();
        void Close();
        /// <summary>
        /// SyncEventType is declared as a plain int, with no enum type tying it to named values.
        /// </summary>
        void Sync(int SyncEventType);
        void XMLAfterInsert(XMLNode NewXMLNode, bool InUndoRedo);
        void XMLBeforeDelete(Range DeletedRange, XMLNode OldXMLNode, bool InUndoRedo);
        void ContentControlAfterAdd(ContentControl NewContentControl, bool InUndoRedo);
        void ContentControlBeforeDelete(ContentControl OldContentControl, bool InUndoRedo);
        /// <summary>
        /// ref parameters let the sink's handler pass a value back to the source through the same
        /// argument.
        /// </summary>
        void ContentControlOnExit(ContentControl ContentControl, ref bool Cancel);
        void ContentControlOnEnter(ContentControl ContentControl);
        /// <summary>
        /// Content is a ref string, so a handler can hand back a different string.
        /// </summary>
        void ContentControlBeforeStoreUpdate(ContentControl ContentControl, ref string Content);
        void ContentControlBeforeContentUpdate(ContentControl ContentControl, ref string Content);
        void BuildingBlockInsert(Range Range, string Name, string Category, string BlockType, string Template);
    }

    [ComImport, Guid("000209F3-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface OCXEvents
    {
        void GotFocus();
        void LostFocus();
    }

    /// <summary>
    /// The .NET side of each event interface: what its provider implements. ComEventInterface
    /// names the provider that hooks handlers to a source, so a host makes that provider for the
    /// source object and works through this interface.
    /// </summary>
    [ComEventInterface(typeof(ApplicationEvents), typeof(ApplicationEvents_EventProvider))]
    public interface ApplicationEvents_Event
    {
    }

    /// <summary>
    /// ComEventInterface takes the source interface first and the provider class second. Program
    /// reads EventProvider from it and passes that type, together with the source, to
    /// Activator.CreateInstance, so the provider needs a public constructor that takes a single
    /// object.
    /// </summary>
    [ComEventInterface(typeof(ApplicationEvents2), typeof(ApplicationEvents2_EventProvider))]
    public interface ApplicationEvents2_Event
    {
        /// <summary>
        /// Handlers are added and removed through plain add_ and remove_ methods rather than C#
        /// events, so callers call them directly, as Program does with add_DocumentOpen.
        /// </summary>
        void add_Startup(ApplicationEvents2_StartupEventHandler handler);
        void remove_Startup(ApplicationEvents2_StartupEventHandler handler);
        void add_Quit(ApplicationEvents2_QuitEventHandler handler);
        void remove_Quit(ApplicationEvents2_QuitEventHandler handler);
        void add_DocumentChange(ApplicationEvents2_DocumentChangeEventHandler handler);
        void remove_DocumentChange(ApplicationEvents2_DocumentChangeEventHandler handler);
        /// <summary>
        /// Program passes a lambda here, and it converts to
        /// ApplicationEvents2_DocumentOpenEventHandler because the parameter lists match.
        /// </summary>
        void add_DocumentOpen(ApplicationEvents2_DocumentOpenEventHandler handler);
        void remove_DocumentOpen(ApplicationEvents2_DocumentOpenEventHandler handler);
        void add_DocumentBeforeClose(ApplicationEvents2_DocumentBeforeCloseEventHandler handler);
        void remove_DocumentBeforeClose(ApplicationEvents2_DocumentBeforeCloseEventHandler handler);
        void add_DocumentBeforePrint(ApplicationEvents2_DocumentBeforePrintEventHandler handler);
        void remove_DocumentBeforePrint(ApplicationEvents2_DocumentBeforePrintEventHandler handler);
        void add_DocumentBeforeSave(ApplicationEvents2_DocumentBeforeSaveEventHandler handler);
        void remove_DocumentBeforeSave(ApplicationEvents2_DocumentBeforeSaveEventHandler handler);
        void add_NewDocument(ApplicationEvents2_NewDocumentEventHandler handler);
        void remove_NewDocument(ApplicationEvents2_NewDocumentEventHandler handler);
        void add_WindowActivate(ApplicationEvents2_WindowActivateEventHandler handler);
        void remove_WindowActivate(ApplicationEvents2_WindowActivateEventHandler handler);
        void add_WindowDeactivate(ApplicationEvents2_WindowDeactivateEventHandler handler);
        void remove_WindowDeactivate(ApplicationEvents2_WindowDeactivateEventHandler handler);
        void add_WindowSelectionChange(ApplicationEvents2_WindowSelectionChangeEventHandler handler);
        void remove_WindowSelectionChange(ApplicationEvents2_WindowSelectionChangeEventHandler handler);
        void add_WindowBeforeRightClick(ApplicationEvents2_WindowBeforeRightClickEventHandler handler);
        void remove_WindowBeforeRightClick(ApplicationEvents2_WindowBeforeRightClickEventHandler handler);
        void add_WindowBeforeDoubleClick(ApplicationEvents2_WindowBeforeDoubleClickEventHandler handler);
        void remove_WindowBeforeDoubleClick(ApplicationEvents2_WindowBeforeDoubleClickEventHandler handler);
    }

    /// <summary>
    /// DocumentEvents_EventProvider, named here, casts the object it is built with to
    /// IConnectionPointContainer in its constructor. A source that does not implement that
    /// interface fails with InvalidCastException when the provider is created.
    /// </summary>
    [ComEventInterface(typeof(DocumentEvents), typeof(DocumentEvents_EventProvider))]
    public interface DocumentEvents_Event
    {
        /// <summary>
        /// In that provider, handlers for all three events share one sink list and one connection
        /// point. A remove looks only at sinks whose slot for its own event is set, and the
        /// connection point is released only when the whole list empties. So removing the last New
        /// handler keeps the connection open while any Open or Close handler remains.
        /// </summary>
        void add_New(DocumentEvents_NewEventHandler handler);
        void remove_New(DocumentEvents_NewEventHandler handler);
        void add_Open(DocumentEvents_OpenEventHandler handler);
        void remove_Open(DocumentEvents_OpenEventHandler handler);
        void add_Close(DocumentEvents_CloseEventHandler handler);
        void remove_Close(DocumentEvents_CloseEventHandler handler);
    }

    [ComEventInterface(typeof(DocumentEvents2), typeof(DocumentEvents2_EventProvider))]
    public interface DocumentEvents2_Event
    {
        /// <summary>
        /// Each of the thirteen DocumentEvents2 callbacks has its own add_ and remove_ pair, using
        /// the delegate type of that callback.
        /// </summary>
        void add_New(DocumentEvents2_NewEventHandler handler);
        void remove_New(DocumentEvents2_NewEventHandler handler);
        void add_Open(DocumentEvents2_OpenEventHandler handler);
        void remove_Open(DocumentEvents2_OpenEventHandler handler);
        void add_Close(DocumentEvents2_CloseEventHandler handler);
        void remove_Close(DocumentEvents2_CloseEventHandler handler);
        void add_Sync(DocumentEvents2_SyncEventHandler handler);
        void remove_Sync(DocumentEvents2_SyncEventHandler handler);
        void add_XMLAfterInsert(DocumentEvents2_XMLAfterInsertEventHandler handler);
        void remove_XMLAfterInsert(DocumentEvents2_XMLAfterInsertEventHandler handler);
        void add_XMLBeforeDelete(DocumentEvents2_XMLBeforeDeleteEventHandler handler);
        void remove_XMLBeforeDelete(DocumentEvents2_XMLBeforeDeleteEventHandler handler);
        void add_ContentControlAfterAdd(DocumentEvents2_ContentControlAfterAddEventHandler handler);
        void remove_ContentControlAfterAdd(DocumentEvents2_ContentControlAfterAddEventHandler handler);
        void add_ContentControlBeforeDelete(DocumentEvents2_ContentControlBeforeDeleteEventHandler handler);
        void remove_ContentControlBeforeDelete(DocumentEvents2_ContentControlBeforeDeleteEventHandler handler);
        /// <summary>
        /// The delegates for ContentControlOnExit and the two content-update events carry ref
        /// parameters, so these handlers can write back to the source.
        /// </summary>
        void add_ContentControlOnExit(DocumentEvents2_ContentControlOnExitEventHandler handler);
        void remove_ContentControlOnExit(DocumentEvents2_ContentControlOnExitEventHandler handler);
        void add_ContentControlOnEnter(DocumentEvents2_ContentControlOnEnterEventHandler handler);
        void remove_ContentControlOnEnter(DocumentEvents2_ContentControlOnEnterEventHandler handler);
        void add_ContentControlBeforeStoreUpdate(DocumentEvents2_ContentControlBeforeStoreUpdateEventHandler handler);
        void remove_ContentControlBeforeStoreUpdate(DocumentEvents2_ContentControlBeforeStoreUpdateEventHandler handler);
        void add_ContentControlBeforeContentUpdate(DocumentEvents2_ContentControlBeforeContentUpdateEventHandler handler);
        void remove_ContentControlBeforeContentUpdate(DocumentEvents2_ContentControlBeforeContentUpdateEventHandler handler);
        void add_BuildingBlockInsert(DocumentEvents2_BuildingBlockInsertEventHandler handler);
        void remove_BuildingBlockInsert(DocumentEvents2_BuildingBlockInsertEventHandler handler);
    }

    /// <summary>
    /// OCXEvents_Event is the only interface here declared with C# events. The language gives each
    /// event add_ and remove_ accessors of the same shape the other interfaces spell out, and
    /// callers use += and -=.
    /// </summary>
    [ComEventInterface(typeof(OCXEvents), typeof(OCXEvents_EventProvider))]
    public interface OCXEvents_Event
    {
        event OCXEvents_GotFocusEventHandler GotFocus;
        event OCXEvents_LostFocusEventHandler LostFocus;
    }

    /// <summary>
    /// Handler types; each parameter list matches the event interface method it wraps.
    /// </summary>
    [ComVisible(false)] public delegate void ApplicationEvents2_DocumentOpenEventHandler(Document Doc);
    /// <summary>
    /// The ref modifiers repeat those of the matching interface method, so a value set by the
    /// handler flows back through the sink to the source. ComVisible(false) keeps these delegate
    /// types out of what COM sees.
    /// </summary>
    [ComVisible(false)] public delegate void ApplicationEvents2_DocumentBeforeCloseEventHandler(Document Doc, ref bool Cancel);
    [ComVisible(false)] public delegate void ApplicationEvents2_DocumentBeforePrintEventHandler(Document Doc, ref bool Cancel);
    /// <summary>
    /// SaveAsUI and Cancel are both by ref, matching the sink's DocumentBeforeSave.
    /// </summary>
    [ComVisible(false)] public delegate void ApplicationEvents2_DocumentBeforeSaveEventHandler(Document Doc, ref bool SaveAsUI, ref bool Cancel);
    [ComVisible(false)] public delegate void ApplicationEvents2_NewDocumentEventHandler(Document Doc);
    [ComVisible(false)] public delegate void ApplicationEvents2_WindowActivateEventHandler(Document Doc, Window Wn);
    [ComVisible(false)] public delegate void ApplicationEvents2_WindowDeactivateEventHandler(Document Doc, Window Wn);
    [ComVisible(false)] public delegate void ApplicationEvents2_WindowSelectionChangeEventHandler(Selection Sel);
    [ComVisible(false)] public delegate void ApplicationEvents2_WindowBeforeRightClickEventHandler(Selection Sel, ref bool Cancel);
    [ComVisible(false)] public delegate void ApplicationEvents2_WindowBeforeDoubleClickEventHandler(Selection Sel, ref bool Cancel);

    /// <summary>
    /// The DocumentEvents and DocumentEvents2 handlers for New, Open and Close are separate types
    /// with the same empty parameter list. A delegate instance of one type cannot be passed where
    /// the other is expected, though the same method or lambda converts to either.
    /// </summary>
    [ComVisible(false)] public delegate void DocumentEvents_NewEventHandler();
    [ComVisible(false)] public delegate void DocumentEvents_OpenEventHandler();
    [ComVisible(false)] public delegate void DocumentEvents_CloseEventHandler();

    [ComVisible(false)] public delegate void DocumentEvents2_NewEventHandler();
    [ComVisible(false)] public delegate void DocumentEvents2_OpenEventHandler();
    [ComVisible(false)] public delegate void DocumentEvents2_CloseEventHandler();
    [ComVisible(false)] public delegate void DocumentEvents2_SyncEventHandler(int SyncEventType);
    [ComVisible(false)] public delegate void DocumentEvents2_XMLAfterInsertEventHandler(XMLNode NewXMLNode, bool InUndoRedo);
    [ComVisible(false)] public delegate void DocumentEvents2_XMLBeforeDeleteEventHandler(Range DeletedRange, XMLNode OldXMLNode, bool InUndoRedo);
    [ComVisible(false)] public delegate void DocumentEvents2_ContentControlAfterAddEventHandler(ContentControl NewContentControl, bool InUndoRedo);
    [ComVisible(false)] public delegate void DocumentEvents2_ContentControlBeforeDeleteEventHandler(ContentControl OldContentControl, bool InUndoRedo);
    [ComVisible(false)] public delegate void DocumentEvents2_ContentControlOnExitEventHandler(ContentControl ContentControl, ref bool Cancel);
    [ComVisible(false)] public delegate void DocumentEvents2_ContentControlOnEnterEventHandler(ContentControl ContentControl);
    /// <summary>
    /// Content is by ref, as in the interface, so the handler's replacement string reaches the
    /// source.
    /// </summary>
    [ComVisible(false)] public delegate void DocumentEvents2_ContentControlBeforeStoreUpdateEventHandler(ContentControl ContentControl, ref string Content);
    [ComVisible(false)] public delegate void DocumentEvents2_ContentControlBeforeContentUpdateEventHandler(ContentControl ContentControl, ref string Content);
    [ComVisible(false)] public delegate void DocumentEvents2_BuildingBlockInsertEventHandler(Range Range, string Name, string Category, string BlockType, string Template);

    /// <summary>
    /// No parameters, matching OCXEvents.GotFocus and LostFocus.
    /// </summary>
    [ComVisible(false)] public delegate void OCXEvents_GotFocusEventHandler();
    [ComVisible(false)] public delegate void OCXEvents_LostFocusEventHandler();
}
