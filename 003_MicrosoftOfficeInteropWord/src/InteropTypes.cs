namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Objects that the events and collections pass in or give back. This part only hands them
    /// on, so they declare no members.
    /// </summary>
    public interface Application { }
    public interface Document { }
    public interface Window { }
    public interface Selection { }
    public interface Range { }
    public interface ContentControl { }
    public interface XMLNode { }
    public interface Trendline { }

    /// <summary>
    /// Kind of trend line that Trendlines.Add draws; linear is its default.
    /// </summary>
    public enum XlTrendlineType
    {
        xlLinear
    }
}
