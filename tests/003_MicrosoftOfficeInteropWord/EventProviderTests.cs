/*
 * Checks that the event provider named by each Word event interface's ComEventInterface attribute
 * connects handlers to a source through IConnectionPointContainer. Each test builds a provider
 * over the test's own EventSource, adds handlers, raises events on the source by name and checks
 * which handlers ran. SinkCount then shows that removing a handler unadvised its sink, and one
 * test checks that Dispose disconnects everything while a later add connects again.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Microsoft.Office.Interop.Word;
using Stubs.Office.Word;
using Xunit;

public class EventProviderTests
{
    /// <summary>
    /// An empty Document, so a test can check that the same object comes back out of a handler.
    /// </summary>
    class Doc : Document { }

    /// <summary>
    /// xUnit makes a new test class instance for each test, so the source and the call log always
    /// start empty.
    /// </summary>
    readonly EventSource word = new EventSource();
    readonly List<string> calls = new List<string>();

    // The provider that the event interface names for the source, made as the runtime makes it.
    T Provider<T>()
    {
        ComEventInterfaceAttribute link = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(typeof(T), typeof(ComEventInterfaceAttribute));
        // Activator picks the provider constructor that takes the source object; if T has no
        // ComEventInterface attribute, link is null and this line throws.
        return (T)Activator.CreateInstance(link.EventProvider, word);
    }

    [Fact]
    public void ApplicationEvents2HandlersGetTheirEventsAndRemovedOneIsUnadvised()
    {
        ApplicationEvents2_Event events = Provider<ApplicationEvents2_Event>();
        Document opened = null;
        // The handler is kept in a variable so the same delegate instance can be passed to remove
        // later.
        ApplicationEvents2_DocumentOpenEventHandler onOpen = d => opened = d;
        events.add_DocumentOpen(onOpen);
        // The handler sets its ref parameter, and reflection copies that value back into the array
        // that Raise returns.
        events.add_DocumentBeforeClose((Document d, ref bool cancel) => cancel = true);
        Doc doc = new Doc();

        word.Raise("DocumentOpen", doc);
        // args[1] goes in as false; after the handler runs it holds true, which is checked two
        // lines down.
        object[] args = word.Raise("DocumentBeforeClose", doc, false);
        Assert.Same(doc, opened);
        Assert.Equal(true, args[1]);

        events.remove_DocumentOpen(onOpen);
        opened = null;
        word.Raise("DocumentOpen", doc);
        Assert.Null(opened);
        // The one sink left belongs to the DocumentBeforeClose handler.
        Assert.Equal(1, word.SinkCount);
    }

    [Fact]
    public void DocumentEvents2HandlersGetTheirEventsAndRemovedOneIsUnadvised()
    {
        DocumentEvents2_Event events = Provider<DocumentEvents2_Event>();
        DocumentEvents2_OpenEventHandler onOpen = () => calls.Add("Open");
        events.add_Open(onOpen);
        events.add_Close(() => calls.Add("Close"));

        word.Raise("Open");
        // Removed between the two raises, so the log holds exactly one "Open".
        events.remove_Open(onOpen);
        word.Raise("Open");
        word.Raise("Close");
        Assert.Equal(new[] { "Open", "Close" }, calls);
        Assert.Equal(1, word.SinkCount);
    }

    [Fact]
    public void DocumentEventsHandlersGetTheirEventsAndRemovedOneIsUnadvised()
    {
        DocumentEvents_Event events = Provider<DocumentEvents_Event>();
        DocumentEvents_NewEventHandler onNew = () => calls.Add("New");
        events.add_New(onNew);
        events.add_Close(() => calls.Add("Close"));

        word.Raise("New");
        events.remove_New(onNew);
        word.Raise("New");
        word.Raise("Close");
        Assert.Equal(new[] { "New", "Close" }, calls);
        Assert.Equal(1, word.SinkCount);
    }

    [Fact]
    public void OCXEventsHandlersGetTheirEventsAndRemovedOneIsUnadvised()
    {
        OCXEvents_Event events = Provider<OCXEvents_Event>();
        OCXEvents_GotFocusEventHandler onGotFocus = () => calls.Add("GotFocus");
        // OCXEvents_Event exposes C# events, so += and -= go through the provider's add and
        // remove.
        events.GotFocus += onGotFocus;
        events.LostFocus += () => calls.Add("LostFocus");

        word.Raise("GotFocus");
        events.GotFocus -= onGotFocus;
        word.Raise("GotFocus");
        word.Raise("LostFocus");
        Assert.Equal(new[] { "GotFocus", "LostFocus" }, calls);
        Assert.Equal(1, word.SinkCount);
    }

    [Fact]
    public void RemovingAHandlerNeverAddedChangesNothing()
    {
        ApplicationEvents2_Event events = Provider<ApplicationEvents2_Event>();
        // A remove before any add, while the provider has no connection yet, must not throw.
        events.remove_Quit(() => calls.Add("never added"));

        ApplicationEvents2_QuitEventHandler onQuit = () => calls.Add("Quit");
        events.add_Quit(onQuit);
        // Added twice, then removed once below, so one registration is left: "Quit" is logged once
        // and one sink remains.
        events.add_Quit(onQuit);
        events.remove_Startup(() => calls.Add("never added"));
        // Another lambda instance is never equal to onQuit, so this remove leaves both
        // registrations in place.
        events.remove_Quit(() => calls.Add("never added"));
        events.remove_Quit(onQuit);

        word.Raise("Quit");
        Assert.Equal(new[] { "Quit" }, calls);
        Assert.Equal(1, word.SinkCount);
    }

    [Fact]
    public void DisposeUnadvisesEverySinkAndAnAddAfterwardsConnectsAgain()
    {
        DocumentEvents_Event events = Provider<DocumentEvents_Event>();
        events.add_New(() => calls.Add("New"));
        events.add_Close(() => calls.Add("Close"));

        ((IDisposable)events).Dispose();
        // Zero sinks means Dispose unadvised both handlers.
        Assert.Equal(0, word.SinkCount);
        word.Raise("New");
        Assert.Empty(calls);

        // Adding after Dispose must advise a new sink.
        events.add_Open(() => calls.Add("Open"));
        word.Raise("Open");
        Assert.Equal(new[] { "Open" }, calls);
    }
}
