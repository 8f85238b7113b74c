// Part of the mono-webkit stand-in for the browser engine (see WebBrowser.cs): the document built from the HTML
// it is given, its elements, its window and their events. Heights are estimated from the text; nothing is drawn.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text.RegularExpressions;
using Mono.WebBrowser.DOM;
using mshtml;

namespace Mono.WebKit
{
    /// <summary>Event handlers by event name ("click", "onclick" and "Click" are one).</summary>
    class Handlers
    {
        readonly Dictionary<string, List<Delegate>> handlers = new Dictionary<string, List<Delegate>>();

        static string Key(string name)
        {
            name = name.ToLowerInvariant();
            return name.StartsWith("on") ? name.Substring(2) : name;
        }

        public void On(string name, Delegate handler)
        {
            List<Delegate> list;
            if (!handlers.TryGetValue(Key(name), out list)) handlers[Key(name)] = list = new List<Delegate>();
            if (handler != null) list.Add(handler);
        }

        public void Off(string name, Delegate handler)
        {
            List<Delegate> list;
            if (handlers.TryGetValue(Key(name), out list)) list.Remove(handler);
        }

        public void Clear()
        {
            handlers.Clear();
        }

        public void Raise(string name, object sender, EventArgs args)
        {
            List<Delegate> list;
            if (!handlers.TryGetValue(Key(name), out list)) return;
            foreach (Delegate handler in list.ToArray())
            {
                if (handler is NodeEventHandler) ((NodeEventHandler)handler)(sender, args as NodeEventArgs);
                else if (handler is EventHandler) ((EventHandler)handler)(sender, args);
                else handler.DynamicInvoke(sender, args);
            }
        }
    }

    /// <summary>A list of elements.</summary>
    public class Elements : ArrayList, IElementCollection
    {
        IElement IElementCollection.this[int index] { get { return (IElement)this[index]; } set { this[index] = value; } }
        INode INodeList.this[int index] { get { return (INode)this[index]; } set { this[index] = value; } }
    }

    /// <summary>What the document and its elements share: their place in the tree and their events.</summary>
    public abstract class Node : INode
    {
        internal readonly Handlers handlers = new Handlers();
        internal readonly Elements children = new Elements();
        internal Node parent;

        public abstract string LocalName { get; }
        public abstract IDocument Owner { get; }
        public abstract NodeType Type { get; }

        /// <summary>Raises the event on this node and on the nodes that hold it.</summary>
        public void FireEvent(string eventName)
        {
            NodeEventArgs args = new NodeEventArgs(this);
            for (Node node = this; node != null; node = node.parent) node.handlers.Raise(eventName, node, args);
        }

        internal static Elements Collect(Node from, string tagName, Elements into)
        {
            foreach (Element element in from.children)
            {
                if (tagName == "*" || string.Equals(element.LocalName, tagName, StringComparison.OrdinalIgnoreCase)) into.Add(element);
                Collect(element, tagName, into);
            }
            return into;
        }

        INode Sibling(int step)
        {
            int index = parent == null ? -1 : parent.children.IndexOf(this) + step;
            return index >= 0 && index < parent.children.Count ? (INode)parent.children[index] : null;
        }

        public void AttachEventHandler(string eventName, EventHandler handler) { handlers.On(eventName, handler); }
        public void DetachEventHandler(string eventName, EventHandler handler) { handlers.Off(eventName, handler); }
        public void AttachEventHandler(string eventName, Delegate handler) { handlers.On(eventName, handler); }
        public void DetachEventHandler(string eventName, Delegate handler) { handlers.Off(eventName, handler); }

        public event NodeEventHandler Click { add { handlers.On("click", value); } remove { handlers.Off("click", value); } }
        public event NodeEventHandler DoubleClick { add { handlers.On("dblclick", value); } remove { handlers.Off("dblclick", value); } }
        public event NodeEventHandler KeyDown { add { handlers.On("keydown", value); } remove { handlers.Off("keydown", value); } }
        public event NodeEventHandler KeyPress { add { handlers.On("keypress", value); } remove { handlers.Off("keypress", value); } }
        public event NodeEventHandler KeyUp { add { handlers.On("keyup", value); } remove { handlers.Off("keyup", value); } }
        public event NodeEventHandler MouseDown { add { handlers.On("mousedown", value); } remove { handlers.Off("mousedown", value); } }
        public event NodeEventHandler MouseEnter { add { handlers.On("mouseenter", value); } remove { handlers.Off("mouseenter", value); } }
        public event NodeEventHandler MouseLeave { add { handlers.On("mouseleave", value); } remove { handlers.Off("mouseleave", value); } }
        public event NodeEventHandler MouseMove { add { handlers.On("mousemove", value); } remove { handlers.Off("mousemove", value); } }
        public event NodeEventHandler MouseOver { add { handlers.On("mouseover", value); } remove { handlers.Off("mouseover", value); } }
        public event NodeEventHandler MouseUp { add { handlers.On("mouseup", value); } remove { handlers.Off("mouseup", value); } }
        public event NodeEventHandler OnFocus { add { handlers.On("focus", value); } remove { handlers.Off("focus", value); } }
        public event NodeEventHandler OnBlur { add { handlers.On("blur", value); } remove { handlers.Off("blur", value); } }

        /// <summary>
        /// These four calls leave the tree as parsed and only hand a node back, while a browser's
        /// DOM inserts, replaces or removes the node.
        /// </summary>
        public INode InsertBefore(INode newChild, INode refChild) { return newChild; }
        public INode ReplaceChild(INode newChild, INode oldChild) { return oldChild; }
        public INode RemoveChild(INode child) { return child; }
        public INode AppendChild(INode child) { return child; }
        /// <summary>
        /// Always null here, where a browser's element gives its attribute list.
        /// </summary>
        public IAttributeCollection Attributes { get { return null; } }
        public INodeList ChildNodes { get { return children; } }
        public INode FirstChild { get { return children.Count > 0 ? (INode)children[0] : null; } }
        public INode LastChild { get { return children.Count > 0 ? (INode)children[children.Count - 1] : null; } }
        public INode Next { get { return Sibling(1); } }
        public INode Previous { get { return Sibling(-1); } }
        public INode Parent { get { return parent as Element; } }
        public string Value { get { return null; } set { } }
        public IntPtr AccessibleObject { get { return IntPtr.Zero; } }
    }

    /// <summary>The page: the HTML as it was given, and the elements parsed from it.</summary>
    public class Document : Node, IDocument
    {
        internal const int LineHeight = 18;
        const int CharWidth = 7;
        static readonly Regex Token = new Regex(@"<!--.*?(?:-->|$)|<[!?][^>]*>|<(/?)([a-zA-Z][^\s/>]*)((?:[^>""']|""[^""]*""|'[^']*')*)>", RegexOptions.Singleline);
        static readonly Regex Hidden = new Regex(@"<(script|style|head|title)\b.*?</\1\s*>|<!--.*?-->", RegexOptions.Singleline | RegexOptions.IgnoreCase);
        static readonly Regex Break = new Regex(@"<(br|/?(p|div|tr|li|h[1-6]|table|ul|ol|dl|dt|dd|blockquote|pre|hr))\b[^>]*>", RegexOptions.IgnoreCase);
        static readonly Regex Tag = new Regex(@"<[^>]*>");
        static readonly Regex Call = new Regex(@"^eval \('(\w+)\(");
        static readonly HashSet<string> Empty = new HashSet<string> { "area", "base", "br", "col", "embed", "hr", "img", "input", "link", "meta", "param", "source", "wbr" };
        static readonly HashSet<string> Raw = new HashSet<string> { "script", "style", "textarea", "title" };

        readonly WebBrowser browser;
        internal readonly Window window;
        internal Element root, body, scriptTarget;
        internal string source;
        int scrollTop;

        internal Document(WebBrowser browser)
        {
            this.browser = browser;
            window = new Window(this, browser);
            Open("", "about:blank");
        }

        internal WebBrowser Browser { get { return browser; } }

        /// <summary>Shows the given HTML in place of the page before; handlers set on the page before are gone.</summary>
        internal void Open(string html, string url, int top = 0)
        {
            source = html ?? "";
            Url = url;
            scrollTop = top;
            scriptTarget = null;
            handlers.Clear();
            window.Clear();
            children.Clear();
            Parse(source);
        }

        void Parse(string html)
        {
            root = new Element(this, html, "html", "", 0, 0);
            body = null;
            List<Element> open = new List<Element> { root };
            int position = 0;
            for (Match match = Token.Match(html); match.Success; match = Token.Match(html, position))
            {
                position = match.Index + match.Length;
                if (!match.Groups[2].Success) continue;
                string tag = match.Groups[2].Value.ToLowerInvariant(), attributes = match.Groups[3].Value;
                if (match.Groups[1].Length > 0)
                {
                    int index = open.FindLastIndex(e => e.LocalName == tag);
                    if (index <= 0) continue;
                    foreach (Element closed in open.GetRange(index, open.Count - index)) closed.End = closed.InnerEnd = match.Index;
                    open[index].End = position;
                    open.RemoveRange(index, open.Count - index);
                    continue;
                }
                if (tag == "html") root.attributes = attributes;
                if (tag == "html" || tag == "body" && body != null) continue;
                Element element = new Element(this, html, tag, attributes, match.Index, position);
                Element holder = open[open.Count - 1];
                element.parent = holder;
                holder.children.Add(element);
                if (tag == "body") body = element;
                if (Empty.Contains(tag) || attributes.EndsWith("/"))
                    element.End = element.InnerEnd = position;
                else if (Raw.Contains(tag))
                {
                    int end = html.IndexOf("</" + tag, position, StringComparison.OrdinalIgnoreCase);
                    element.InnerEnd = end < 0 ? html.Length : end;
                    int close = html.IndexOf('>', element.InnerEnd);
                    element.End = position = close < 0 ? html.Length : close + 1;
                }
                else open.Add(element);
            }
            if (body == null)
            {
                body = new Element(this, html, "body", "", 0, 0);
                foreach (Element element in root.children.ToArray())
                {
                    if (element.LocalName == "head") continue;
                    root.children.Remove(element);
                    body.children.Add(element);
                    element.parent = body;
                }
                root.children.Add(body);
                body.parent = root;
            }
            root.parent = this;
            children.Add(root);
        }

        /// <summary>The text of the HTML, without its tags.</summary>
        internal static string Text(string html)
        {
            return WebUtility.HtmlDecode(Tag.Replace(Hidden.Replace(html, ""), ""));
        }

        /// <summary>The estimated height of the HTML: its lines of text, wrapped at the width of the window.</summary>
        internal int TextHeight(string html)
        {
            int width = ClientWidth, lines = 0;
            foreach (string line in Text(Break.Replace(Hidden.Replace(html, ""), "\n")).Split('\n'))
            {
                int length = line.Trim().Length;
                lines += (length * CharWidth + width - 1) / width;
            }
            return lines * LineHeight;
        }

        internal int ClientWidth { get { return Math.Max(browser.Width, 100); } }

        internal int ClientHeight { get { return Math.Max(browser.Height, 0); } }

        internal int ScrollHeight { get { return Math.Max(ClientHeight, TextHeight(body.InnerHTML) + 2 * LineHeight); } }

        /// <summary>How far the page is scrolled down; a change raises the window's scroll event.</summary>
        internal int ScrollTop
        {
            get { return scrollTop; }
            set
            {
                value = Math.Max(0, Math.Min(value, ScrollHeight - ClientHeight));
                if (value == scrollTop) return;
                scrollTop = value;
                window.Scrolled();
            }
        }

        /// <summary>Runs the one script that the control hands on for an element: eval('click()').</summary>
        public string InvokeScript(string script)
        {
            Element target = scriptTarget;
            scriptTarget = null;
            Match call = Call.Match(script);
            // Any script but a click() call, or one not preceded by reading an element's Owner,
            // does nothing and answers empty, where a browser would run it.
            if (target != null && call.Success && call.Groups[1].Value == "click") target.FireEvent("click");
            return "";
        }

        public IElement GetElementById(string id)
        {
            foreach (Element element in Collect(this, "*", new Elements()))
                if (element.GetAttribute("id") == id) return element;
            return null;
        }

        public IElementCollection GetElementsByTagName(string name) { return Collect(this, name, new Elements()); }
        public IElement DocumentElement { get { return root; } }
        public IElement Body { get { return body; } }
        public IWindow Window { get { return window; } }
        public string Url { get; private set; }
        public override string LocalName { get { return "#document"; } }
        public override IDocument Owner { get { return null; } }
        public override NodeType Type { get { return NodeType.Document; } }

        public IAttribute CreateAttribute(string name) { return null; }
        public IElement CreateElement(string tagName) { return new Element(this, "", tagName, "", 0, 0); }
        /// <summary>
        /// Always null here; a browser gives the element under that point.
        /// </summary>
        public IElement GetElement(int x, int y) { return null; }
        /// <summary>
        /// The text is dropped; a browser's document.write adds it to the page.
        /// </summary>
        public void Write(string text) { }
        public IElement Active { get { return null; } }
        public string ActiveLinkColor { get; set; } = "";
        /// <summary>
        /// Each of these lists is new and empty on every read, even when the HTML holds such
        /// elements; a browser lists them.
        /// </summary>
        public IElementCollection Anchors { get { return new Elements(); } }
        public IElementCollection Applets { get { return new Elements(); } }
        public string Background { get; set; } = "";
        public string BackColor { get; set; } = "";
        public string Charset { get; set; } = "";
        public string Cookie { get; set; } = "";
        public IDocumentType DocType { get { return null; } }
        public string Domain { get { return ""; } }
        public string ForeColor { get; set; } = "";
        public IElementCollection Forms { get { return new Elements(); } }
        public IElementCollection Images { get { return new Elements(); } }
        public IDOMImplementation Implementation { get { return null; } }
        public string LinkColor { get; set; } = "";
        public IElementCollection Links { get { return new Elements(); } }
        public IStylesheetList Stylesheets { get { return null; } }
        /// <summary>
        /// Starts empty and only holds what is set; it is not read from the page's title element as
        /// in a browser.
        /// </summary>
        public string Title { get; set; } = "";
        public string VisitedLinkColor { get; set; } = "";
#pragma warning disable 67
        /// <summary>
        /// Never raised here.
        /// </summary>
        public event EventHandler LoadStopped;
#pragma warning restore 67
    }

    /// <summary>An element: its tag, its attributes and its place in the HTML it came from.</summary>
    public class Element : Node, IElement
    {
        static readonly Regex Attribute = new Regex(@"([^\s=""'/>]+)(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+)))?");

        readonly Document document;
        readonly string source, tag;
        internal string attributes;
        internal int Start, InnerStart, InnerEnd, End;

        internal Element(Document document, string source, string tag, string attributes, int start, int innerStart)
        {
            this.document = document;
            this.source = source;
            this.tag = tag;
            this.attributes = attributes;
            Start = start;
            InnerStart = innerStart;
            InnerEnd = End = source.Length;
        }

        /// <summary>The body and the document element scroll the page; other elements don't scroll.</summary>
        bool Page { get { return this == document.root || this == document.body; } }

        string Find(string name)
        {
            foreach (Match match in Attribute.Matches(attributes))
                if (string.Equals(match.Groups[1].Value, name, StringComparison.OrdinalIgnoreCase))
                    return WebUtility.HtmlDecode(match.Groups[2].Value + match.Groups[3].Value + match.Groups[4].Value);
            return null;
        }

        public string GetAttribute(string name) { return Find(name) ?? ""; }
        public bool HasAttribute(string name) { return Find(name) != null; }
        public string TagName { get { return tag.ToUpperInvariant(); } }
        public override string LocalName { get { return tag; } }
        public override NodeType Type { get { return NodeType.Element; } }

        /// <summary>The document; a script that the control runs next through it is run on this element.</summary>
        public override IDocument Owner
        {
            // Reading Owner here marks this element as the target of the next InvokeScript, a side
            // effect that a browser's owner document does not have.
            get
            {
                document.scriptTarget = this;
                return document;
            }
        }

        /// <summary>
        /// The setter ignores the value; in a browser it replaces the element's content.
        /// </summary>
        public string InnerHTML { get { return source.Substring(InnerStart, InnerEnd - InnerStart); } set { } }

        /// <summary>The HTML of the element; the document element's is the whole HTML as it was given, and setting it loads a new page.</summary>
        public string OuterHTML
        {
            get { return this == document.root ? document.source : source.Substring(Start, End - Start); }
            set { if (this == document.root) document.Browser.Render(value); }
        }

        /// <summary>
        /// Text with the tags, comments and script, style, head and title elements taken out and
        /// entities decoded; it is not laid-out text as in a browser, and setting it does nothing.
        /// </summary>
        public string InnerText { get { return Document.Text(InnerHTML); } set { } }
        public string OuterText { get { return InnerText; } set { } }
        public IElementCollection All { get { return Collect(this, "*", new Elements()); } }
        public IElementCollection Children { get { return children; } }
        public IElementCollection GetElementsByTagName(string name) { return Collect(this, name, new Elements()); }

        public int ScrollTop { get { return Page ? document.ScrollTop : 0; } set { if (Page) document.ScrollTop = value; } }
        public int ScrollHeight { get { return Page ? document.ScrollHeight : OffsetHeight; } }
        public int ClientHeight { get { return Page ? document.ClientHeight : OffsetHeight; } }
        /// <summary>
        /// Heights are estimates, not layout: 18 pixels a line and 7 a character, wrapped at the
        /// window width, so 300 characters on one line in a 700-pixel window give (2100 + 699) /
        /// 700 = 3 lines, 54 pixels.
        /// </summary>
        public int OffsetHeight { get { return Page ? document.ScrollHeight : document.TextHeight(OuterHTML); } }
        public int OffsetTop
        {
            get
            {
                int from = document.body.InnerStart;
                return Page || source != document.source || Start <= from ? 0 : document.TextHeight(source.Substring(from, Start - from));
            }
        }

        /// <summary>Scrolls the page so that the element's top, or its bottom, is in view.</summary>
        public void ScrollIntoView(bool alignWithTop)
        {
            document.ScrollTop = alignWithTop ? OffsetTop : OffsetTop + OffsetHeight - document.ClientHeight;
        }

        public int ClientWidth { get { return document.ClientWidth; } }
        public int ScrollWidth { get { return document.ClientWidth; } }
        public int OffsetWidth { get { return document.ClientWidth; } }
        /// <summary>
        /// Nothing scrolls sideways: ScrollLeft and OffsetLeft stay 0, a set is ignored, and every
        /// width is the window's.
        /// </summary>
        public int ScrollLeft { get { return 0; } set { } }
        public int OffsetLeft { get { return 0; } }
        public IElement OffsetParent { get { return Page ? null : document.body; } }
        public IElement AppendChild(IElement child) { return child; }
        /// <summary>
        /// Ignored: GetAttribute keeps reading the attributes as parsed, unlike a browser, where
        /// the new value is stored.
        /// </summary>
        public void SetAttribute(string name, string value) { }
        public void Blur() { }
        /// <summary>
        /// Focus and Blur do nothing and raise no focus or blur event.
        /// </summary>
        public void Focus() { }
        /// <summary>
        /// The raw text of the style attribute; setting it does nothing.
        /// </summary>
        public string Style { get { return GetAttribute("style"); } set { } }
        public int TabIndex { get; set; }
        public bool Disabled { get; set; }
        public Stream ContentStream { get { return null; } }
    }

    /// <summary>The page's window; it also carries the mshtml window events that RSSReader1 listens to.</summary>
    public class Window : IWindow, HTMLWindowEvents2_Event
    {
        readonly Handlers handlers = new Handlers();
        readonly Document document;
        readonly WebBrowser browser;

        internal Window(Document document, WebBrowser browser)
        {
            this.document = document;
            this.browser = browser;
        }

        public event HTMLWindowEvents2_onscrollEventHandler onscroll;

        internal void Raise(string name)
        {
            handlers.Raise(name, this, EventArgs.Empty);
        }

        internal void Clear()
        {
            handlers.Clear();
            onscroll = null;
        }

        /// <summary>Raises the scroll events once the current event is over.</summary>
        internal void Scrolled()
        {
            browser.Post(delegate
            {
                Raise("scroll");
                if (onscroll != null) onscroll(new EventObj());
            });
        }

        public void AttachEventHandler(string eventName, EventHandler handler) { handlers.On(eventName, handler); }
        public void DetachEventHandler(string eventName, EventHandler handler) { handlers.Off(eventName, handler); }
        public event EventHandler Load { add { handlers.On("load", value); } remove { handlers.Off("load", value); } }
        public event EventHandler Unload { add { handlers.On("unload", value); } remove { handlers.Off("unload", value); } }
        public event EventHandler OnFocus { add { handlers.On("focus", value); } remove { handlers.Off("focus", value); } }
        public event EventHandler OnBlur { add { handlers.On("blur", value); } remove { handlers.Off("blur", value); } }
        public event EventHandler Error { add { handlers.On("error", value); } remove { handlers.Off("error", value); } }
        public event EventHandler Scroll { add { handlers.On("scroll", value); } remove { handlers.Off("scroll", value); } }

        /// <summary>
        /// The x is ignored, as the page never scrolls sideways.
        /// </summary>
        public void ScrollTo(int x, int y) { document.ScrollTop = y; }
        public IDocument Document { get { return document; } }
        public IWindow Parent { get { return this; } }
        public IWindow Top { get { return this; } }
        public void Focus() { }
        /// <summary>
        /// Opens nothing; a browser would open the URL in a new window.
        /// </summary>
        public void Open(string url) { }
        public IWindowCollection Frames { get { return null; } }
        public string Name { get; set; } = "";
        public string StatusText { get { return ""; } }
        public IHistory History { get { return null; } }

        /// <summary>The event object handed to an onscroll handler.</summary>
        class EventObj : IHTMLEventObj
        {
        }
    }
}
