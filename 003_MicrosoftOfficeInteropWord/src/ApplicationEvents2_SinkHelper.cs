/*
 * Turns calls from an event source into calls on managed delegates. A provider creates one
 * instance, then fills a delegate slot and m_dwCookie after construction and advises the sink on
 * the source's connection point. The source then calls the ApplicationEvents2 methods on it. Each
 * method reads only its own slot, so one instance answers only the events whose slots are set.
 */
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Custom Event Helper: the sink the ApplicationEvents2 provider advises, one per handler.
    /// The source calls its ApplicationEvents2 methods; each passes the call on to the handler
    /// kept in its own slot, and the slots left null do nothing.
    /// </summary>

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]

    public sealed class ApplicationEvents2_SinkHelper : ApplicationEvents2
    {
        /// <summary>
        /// The slots are public fields so that code outside the class, not the constructor, sets
        /// them. A slot left null makes the matching method return without doing anything.
        /// </summary>
        public ApplicationEvents2_StartupEventHandler m_StartupDelegate;
        public ApplicationEvents2_QuitEventHandler m_QuitDelegate;
        public ApplicationEvents2_DocumentChangeEventHandler m_DocumentChangeDelegate;
        public ApplicationEvents2_DocumentOpenEventHandler m_DocumentOpenDelegate;
        public ApplicationEvents2_DocumentBeforeCloseEventHandler m_DocumentBeforeCloseDelegate;
        public ApplicationEvents2_DocumentBeforePrintEventHandler m_DocumentBeforePrintDelegate;
        public ApplicationEvents2_DocumentBeforeSaveEventHandler m_DocumentBeforeSaveDelegate;
        public ApplicationEvents2_NewDocumentEventHandler m_NewDocumentDelegate;
        public ApplicationEvents2_WindowActivateEventHandler m_WindowActivateDelegate;
        public ApplicationEvents2_WindowDeactivateEventHandler m_WindowDeactivateDelegate;
        public ApplicationEvents2_WindowSelectionChangeEventHandler m_WindowSelectionChangeDelegate;
        public ApplicationEvents2_WindowBeforeRightClickEventHandler m_WindowBeforeRightClickDelegate;
        public ApplicationEvents2_WindowBeforeDoubleClickEventHandler m_WindowBeforeDoubleClickDelegate;

        /// <summary>
        /// Zero until Advise returns the cookie that identifies this sink's connection.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Internal, so only code in this assembly can create a sink.
        /// </summary>
        internal ApplicationEvents2_SinkHelper()
        {
            m_dwCookie = 0;
        }

        /// <summary>
        /// With no handler set, Startup, Quit and DocumentChange do nothing and raise no error,
        /// because the null check comes before the call.
        /// </summary>
        public void Startup() { if (m_StartupDelegate != null) m_StartupDelegate(); }
        public void Quit() { if (m_QuitDelegate != null) m_QuitDelegate(); }
        public void DocumentChange() { if (m_DocumentChangeDelegate != null) m_DocumentChangeDelegate(); }
        public void DocumentOpen(Document Doc) { if (m_DocumentOpenDelegate != null) m_DocumentOpenDelegate(Doc); }
        /// <summary>
        /// Cancel is passed by ref, so a value the handler writes to it goes back to the caller.
        /// With no handler, Cancel keeps the value it came in with.
        /// </summary>
        public void DocumentBeforeClose(Document Doc, ref bool Cancel) { if (m_DocumentBeforeCloseDelegate != null) m_DocumentBeforeCloseDelegate(Doc, ref Cancel); }
        public void DocumentBeforePrint(Document Doc, ref bool Cancel) { if (m_DocumentBeforePrintDelegate != null) m_DocumentBeforePrintDelegate(Doc, ref Cancel); }
        /// <summary>
        /// Both SaveAsUI and Cancel are by ref, so a handler can change either one and the caller
        /// sees the change.
        /// </summary>
        public void DocumentBeforeSave(Document Doc, ref bool SaveAsUI, ref bool Cancel) { if (m_DocumentBeforeSaveDelegate != null) m_DocumentBeforeSaveDelegate(Doc, ref SaveAsUI, ref Cancel); }
        public void NewDocument(Document Doc) { if (m_NewDocumentDelegate != null) m_NewDocumentDelegate(Doc); }
        /// <summary>
        /// Doc and Wn are passed on unchanged and in the same order.
        /// </summary>
        public void WindowActivate(Document Doc, Window Wn) { if (m_WindowActivateDelegate != null) m_WindowActivateDelegate(Doc, Wn); }
        public void WindowDeactivate(Document Doc, Window Wn) { if (m_WindowDeactivateDelegate != null) m_WindowDeactivateDelegate(Doc, Wn); }
        public void WindowSelectionChange(Selection Sel) { if (m_WindowSelectionChangeDelegate != null) m_WindowSelectionChangeDelegate(Sel); }
        /// <summary>
        /// As with the document events, Cancel travels by ref from the caller to the handler and
        /// back.
        /// </summary>
        public void WindowBeforeRightClick(Selection Sel, ref bool Cancel) { if (m_WindowBeforeRightClickDelegate != null) m_WindowBeforeRightClickDelegate(Sel, ref Cancel); }
        public void WindowBeforeDoubleClick(Selection Sel, ref bool Cancel) { if (m_WindowBeforeDoubleClickDelegate != null) m_WindowBeforeDoubleClickDelegate(Sel, ref Cancel); }
    }
}
