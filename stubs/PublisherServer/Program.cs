// Stand-in for the publisher's server (news-publisher.example) that RSSReader1 reads: the programs's
// requests reach it through http_proxy. It answers the main flow (rss/na) with the acts of
// data/acts.xml and the editors' messages (rss/message) with data/messages.xml, for the days asked,
// as the RSS-shaped XML that RssManager reads; each item's <age> (days before now) sets its date.
// The licence address (rss/programm_type) always refuses: no client here is paid, so no act's
// commentary (fulltext) is sent. Other posts to the main flow (code check, statistics) are accepted.
// Shop.Handle answers the shop's and the pay page's addresses first.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;

public static class Program
{
    private static readonly string[] ActFields =
    {
        "docID", "FULLNAME", "ministryName", "number", "otchisla", "DOCSAUTHOR", "fulltext", "COMMAUTHOR",
        "description", "ifcommentyes", "ID", "link"
    };
    private static readonly string[] MessageFields = { "ID", "title", "fulltext", "announce", "description" };

    public static void Main(string[] args)
    {
        int port = args.Length > 0 ? int.Parse(args[0]) : 8080;
        HttpListener listener = new HttpListener();
        // The proxied requests carry the publisher's host names, which Mono's listener matches only on a
        // wildcard prefix (bound to every address); it answers none but this machine's own (127.0.0.1).
        listener.Prefixes.Add(string.Format("http://*:{0}/", port));
        listener.Start();
        Console.WriteLine("Publisher's server stand-in on 127.0.0.1:{0}; point http_proxy at http://127.0.0.1:{0}", port);
        while (true)
        {
            HttpListenerContext context = listener.GetContext();
            if (!IPAddress.IsLoopback(context.Request.RemoteEndPoint.Address))
            {
                context.Response.Abort();
                continue;
            }
            try
            {
                Route(context);
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex);
                context.Response.StatusCode = 500;
                context.Response.Close();
            }
        }
    }

    private static void Route(HttpListenerContext context)
    {
        if (Shop.Handle(context)) return;

        HttpListenerRequest request = context.Request;
        Uri url = new Uri(new Uri("http://" + request.Headers["Host"] + "/"), request.RawUrl);
        string page = url.Host + url.AbsolutePath;
        Dictionary<string, string> form = ReadForm(request);
        Console.WriteLine("{0} {1} {2}", request.HttpMethod, page, string.Join("&", form.Select(p => p.Key + "=" + p.Value)));

        if (page == "news-publisher.example/rss/programm_type/index.php")
        {
            Answer(context, 403, "text/plain", "refused");
        }
        else if (page == "news-publisher.example/rss/na/index.php")
        {
            if (Value(form, "type") == "update")
                Answer(context, 200, "text/xml", Feed("acts.xml", Days(form), ActFields, "pubDate", "fulltext"));
            else
                Answer(context, 200, "text/plain", "OK");
        }
        else if (page == "news-publisher.example/rss/message/index.php")
        {
            Answer(context, 200, "text/xml", Feed("messages.xml", Days(form), MessageFields, "fromdate", null));
        }
        else
        {
            Answer(context, 404, "text/plain", "not found");
        }
    }

    /// <summary>
    /// The items of the data file not older than the days asked, with their date field set from their age;
    /// the paid field (an act's commentary) goes out empty, as no client holds a licence.
    /// </summary>
    private static string Feed(string dataFile, int days, string[] fields, string dateField, string paidField)
    {
        XDocument data = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", dataFile));
        DateTime since = DateTime.Today.AddDays(1 - days);
        XElement channel = new XElement("channel", new XElement("title", "news-publisher.example"));
        foreach (XElement item in data.Root.Elements("item"))
        {
            DateTime date = DateTime.Now.AddDays(-double.Parse((string)item.Element("age"), CultureInfo.InvariantCulture));
            if (date < since) continue;
            XElement answer = new XElement("item");
            foreach (string field in fields)
            {
                answer.Add(new XElement(field, field == paidField ? "" : (string)item.Element(field) ?? ""));
            }
            answer.Add(new XElement(dateField, date.ToString("s", CultureInfo.InvariantCulture)));
            channel.Add(answer);
        }
        return new XElement("rss", new XAttribute("version", "2.0"), channel).ToString();
    }

    private static int Days(Dictionary<string, string> form)
    {
        int days;
        return int.TryParse(Value(form, "days"), out days) && days > 0 ? days : 1;
    }

    private static Dictionary<string, string> ReadForm(HttpListenerRequest request)
    {
        Dictionary<string, string> form = new Dictionary<string, string>();
        string body;
        using (StreamReader reader = new StreamReader(request.InputStream, Encoding.UTF8))
        {
            body = reader.ReadToEnd();
        }
        foreach (string pair in body.Split(new[] { '&' }, StringSplitOptions.RemoveEmptyEntries))
        {
            int eq = pair.IndexOf('=');
            string name = eq < 0 ? pair : pair.Substring(0, eq);
            form[Uri.UnescapeDataString(name)] = eq < 0 ? "" : Uri.UnescapeDataString(pair.Substring(eq + 1).Replace('+', ' '));
        }
        return form;
    }

    private static string Value(Dictionary<string, string> values, string name)
    {
        string value;
        return values.TryGetValue(name, out value) ? value : "";
    }

    private static void Answer(HttpListenerContext context, int status, string contentType, string text)
    {
        byte[] body = Encoding.UTF8.GetBytes(text);
        context.Response.StatusCode = status;
        context.Response.ContentType = contentType + "; charset=utf-8";
        context.Response.ContentLength64 = body.Length;
        context.Response.OutputStream.Write(body, 0, body.Length);
        context.Response.Close();
    }
}
