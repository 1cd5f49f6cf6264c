/*
 * Turns the thirteen DocumentEvents2 callbacks into calls on managed delegates, with one public
 * slot per callback. A provider fills a slot and m_dwCookie after constructing the sink and
 * advises it on the source. Each method then checks only its own slot and calls it with the same
 * arguments. Slots left null turn their callbacks into no-ops, so a sink set up for one event
 * ignores the other twelve.
 */
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Custom Event Helper: the sink the DocumentEvents2 provider advises, one per handler.
    /// Each DocumentEvents2 method passes the call on to the handler in its own slot, if set.
    /// </summary>

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]

    public sealed class DocumentEvents2_SinkHelper : DocumentEvents2
    {
        /// <summary>
        /// Each slot pairs with the method of the same name below, and its delegate type fixes the
        /// parameters that method passes on.
        /// </summary>
        public DocumentEvents2_NewEventHandler m_NewDelegate;
        public DocumentEvents2_OpenEventHandler m_OpenDelegate;
        public DocumentEvents2_CloseEventHandler m_CloseDelegate;
        public DocumentEvents2_SyncEventHandler m_SyncDelegate;
        public DocumentEvents2_XMLAfterInsertEventHandler m_XMLAfterInsertDelegate;
        public DocumentEvents2_XMLBeforeDeleteEventHandler m_XMLBeforeDeleteDelegate;
        public DocumentEvents2_ContentControlAfterAddEventHandler m_ContentControlAfterAddDelegate;
        public DocumentEvents2_ContentControlBeforeDeleteEventHandler m_ContentControlBeforeDeleteDelegate;
        public DocumentEvents2_ContentControlOnExitEventHandler m_ContentControlOnExitDelegate;
        public DocumentEvents2_ContentControlOnEnterEventHandler m_ContentControlOnEnterDelegate;
        public DocumentEvents2_ContentControlBeforeStoreUpdateEventHandler m_ContentControlBeforeStoreUpdateDelegate;
        public DocumentEvents2_ContentControlBeforeContentUpdateEventHandler m_ContentControlBeforeContentUpdateDelegate;
        public DocumentEvents2_BuildingBlockInsertEventHandler m_BuildingBlockInsertDelegate;

        /// <summary>
        /// Zero until Advise returns the cookie that identifies this sink's connection.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Internal, so only code in this assembly can create a sink.
        /// </summary>
        internal DocumentEvents2_SinkHelper()
        {
            m_dwCookie = 0;
        }

        public void New() { if (m_NewDelegate != null) m_NewDelegate(); }
        public void Open() { if (m_OpenDelegate != null) m_OpenDelegate(); }
        public void Close() { if (m_CloseDelegate != null) m_CloseDelegate(); }
        /// <summary>
        /// SyncEventType reaches the handler as a plain int, and no range is checked here.
        /// </summary>
        public void Sync(int SyncEventType) { if (m_SyncDelegate != null) m_SyncDelegate(SyncEventType); }
        /// <summary>
        /// InUndoRedo is passed by value, so the handler cannot change what the caller holds.
        /// </summary>
        public void XMLAfterInsert(XMLNode NewXMLNode, bool InUndoRedo) { if (m_XMLAfterInsertDelegate != null) m_XMLAfterInsertDelegate(NewXMLNode, InUndoRedo); }
        public void XMLBeforeDelete(Range DeletedRange, XMLNode OldXMLNode, bool InUndoRedo) { if (m_XMLBeforeDeleteDelegate != null) m_XMLBeforeDeleteDelegate(DeletedRange, OldXMLNode, InUndoRedo); }
        public void ContentControlAfterAdd(ContentControl NewContentControl, bool InUndoRedo) { if (m_ContentControlAfterAddDelegate != null) m_ContentControlAfterAddDelegate(NewContentControl, InUndoRedo); }
        public void ContentControlBeforeDelete(ContentControl OldContentControl, bool InUndoRedo) { if (m_ContentControlBeforeDeleteDelegate != null) m_ContentControlBeforeDeleteDelegate(OldContentControl, InUndoRedo); }
        /// <summary>
        /// Cancel is by ref, so a handler that writes to it changes the caller's variable. With no
        /// handler, the value comes back as it went in.
        /// </summary>
        public void ContentControlOnExit(ContentControl ContentControl, ref bool Cancel) { if (m_ContentControlOnExitDelegate != null) m_ContentControlOnExitDelegate(ContentControl, ref Cancel); }
        public void ContentControlOnEnter(ContentControl ContentControl) { if (m_ContentControlOnEnterDelegate != null) m_ContentControlOnEnterDelegate(ContentControl); }
        /// <summary>
        /// Content is by ref, so a handler may hand a different string back to the caller. With no
        /// handler, it is returned unchanged.
        /// </summary>
        public void ContentControlBeforeStoreUpdate(ContentControl ContentControl, ref string Content) { if (m_ContentControlBeforeStoreUpdateDelegate != null) m_ContentControlBeforeStoreUpdateDelegate(ContentControl, ref Content); }
        public void ContentControlBeforeContentUpdate(ContentControl ContentControl, ref string Content) { if (m_ContentControlBeforeContentUpdateDelegate != null) m_ContentControlBeforeContentUpdateDelegate(ContentControl, ref Content); }
        /// <summary>
        /// All five arguments pass through unchanged, in the interface's order.
        /// </summary>
        public void BuildingBlockInsert(Range Range, string Name, string Category, string BlockType, string Template) { if (m_BuildingBlockInsertDelegate != null) m_BuildingBlockInsertDelegate(Range, Name, Category, BlockType, Template); }
    }
}
