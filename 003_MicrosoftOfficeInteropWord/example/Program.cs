using System;
using System.Runtime.InteropServices;
using Microsoft.Office.Interop.Word;
using Stubs.Office.Word;

// Does the host's part: makes the event source (the stand-in for Word), makes the provider that
// ApplicationEvents2_Event names for it, hooks a handler, raises an event and prints what came.
class Program
{
    class NamedDocument : Document
    {
        public string Name;
        public override string ToString() { return Name; }
    }

    static void Main()
    {
        EventSource word = new EventSource();
        ComEventInterfaceAttribute link = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(
            typeof(ApplicationEvents2_Event), typeof(ComEventInterfaceAttribute));
        ApplicationEvents2_Event events = (ApplicationEvents2_Event)Activator.CreateInstance(link.EventProvider, word);

        events.add_DocumentOpen(doc => Console.WriteLine("DocumentOpen handler got: " + doc));
        Console.WriteLine("sinks advised: " + word.SinkCount);
        word.Raise("DocumentOpen", new NamedDocument { Name = "Presupuesto.doc" });

        ((IDisposable)events).Dispose();
        Console.WriteLine("sinks advised after Dispose: " + word.SinkCount);
    }
}
