// Stand-in for the mshtml interop assembly (the browser engine's COM types): only what RSSReader1 uses,
// the window's onscroll event and the event object it hands on. The mono-webkit stand-in raises the event.
namespace mshtml
{
    /// <summary>The event object handed to a window event's handler.</summary>
    public interface IHTMLEventObj
    {
    }

    public delegate void HTMLWindowEvents2_onscrollEventHandler(IHTMLEventObj pEvtObj);

    /// <summary>The events of a browser window.</summary>
    public interface HTMLWindowEvents2_Event
    {
        event HTMLWindowEvents2_onscrollEventHandler onscroll;
    }
}
