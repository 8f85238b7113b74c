// Stand-in for the billing service that the purchase flow calls: the shop that makes orders
// (www.shop.example/order_sber_fiz.php and order_sber_yur.php) and the pay page
// (www.order-portal.example/order.php); also the publisher's receiver of the users' messages
// (news-publisher.example/rss/feedback/index.php). Orders and messages are appended to
// orders.txt and messages.txt beside the server. No order is ever marked paid, and nothing here
// touches the licence: the pay page takes no payment.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;

/// <summary>
/// Answers HTTP requests for the shop's order, order-done, pay and feedback pages by matching host
/// plus path, and returns false for any other page so the caller can serve it. Order and message
/// writes share one lock, so an order's number (the count of lines already in orders.txt plus one)
/// is never taken twice. Missing query or form fields are recorded and shown as empty text.
/// </summary>
public static class Shop
{
    private static readonly object FileLock = new object();

    public static bool Handle(HttpListenerContext context)
    {
        HttpListenerRequest request = context.Request;
        Uri url = new Uri(new Uri("http://" + request.Headers["Host"] + "/"), request.RawUrl);
        string page = url.Host + url.AbsolutePath;
        Dictionary<string, string> query = ParseForm(url.Query.TrimStart('?'));
        if (page == "www.shop.example/order_sber_fiz.php" || page == "www.shop.example/order_sber_yur.php")
        {
            int order;
            lock (FileLock)
            {
                string orders = Beside("orders.txt");
                order = (File.Exists(orders) ? File.ReadAllLines(orders).Length : 0) + 1;
                File.AppendAllText(orders, string.Join("\t", order.ToString(), DateTime.Now.ToString("s"), url.AbsolutePath,
                    Value(query, "ID"), Value(query, "mail"), Value(query, "name"), Value(query, "telephone"),
                    Value(query, "clientid"), Value(query, "inn"), Value(query, "company"), "unpaid") + Environment.NewLine);
            }
            context.Response.Redirect(string.Format("http://www.shop.example/order_done.php?ORDER_ID={0}&ID={1}", order, Uri.EscapeDataString(Value(query, "ID"))));
            context.Response.Close();
            return true;
        }
        if (page == "www.shop.example/order_done.php")
        {
            Answer(context, string.Format("Заказ № {0} оформлен и ждет оплаты.", WebUtility.HtmlEncode(Value(query, "ORDER_ID"))));
            return true;
        }
        if (page == "www.order-portal.example/order.php")
        {
            Answer(context, string.Format("Оплата на сумму {0} руб. (телефон {1}, e-mail {2}). Это замена платежной страницы: платежи здесь не принимаются.",
                WebUtility.HtmlEncode(Value(query, "PRICE")), WebUtility.HtmlEncode(Value(query, "PHONE")), WebUtility.HtmlEncode(Value(query, "MAIL"))));
            return true;
        }
        if (page == "news-publisher.example/rss/feedback/index.php" && request.HttpMethod == "POST")
        {
            string body;
            using (StreamReader reader = new StreamReader(request.InputStream, Encoding.UTF8))
            {
                body = reader.ReadToEnd();
            }
            Dictionary<string, string> form = ParseForm(body);
            lock (FileLock)
            {
                File.AppendAllText(Beside("messages.txt"), string.Format("{0}\t{1}\t{2}\t{3}\t{4}{5}", DateTime.Now.ToString("s"),
                    Value(form, "id"), Value(form, "mail"), Value(form, "name"), Value(form, "text").Replace("\r", "").Replace("\n", "\\n"),
                    Environment.NewLine));
            }
            Answer(context, "OK");
            return true;
        }
        return false;
    }

    private static string Beside(string fileName)
    {
        return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fileName);
    }

    private static string Value(Dictionary<string, string> values, string name)
    {
        string value;
        return values.TryGetValue(name, out value) ? value : "";
    }

    private static Dictionary<string, string> ParseForm(string text)
    {
        Dictionary<string, string> values = new Dictionary<string, string>();
        foreach (string pair in text.Split('&'))
        {
            int equals = pair.IndexOf('=');
            if (equals > 0)
                values[WebUtility.UrlDecode(pair.Substring(0, equals))] = WebUtility.UrlDecode(pair.Substring(equals + 1));
        }
        return values;
    }

    private static void Answer(HttpListenerContext context, string text)
    {
        byte[] body = Encoding.UTF8.GetBytes("<html><body><p>" + text + "</p></body></html>");
        context.Response.ContentType = "text/html; charset=utf-8";
        context.Response.ContentLength64 = body.Length;
        context.Response.OutputStream.Write(body, 0, body.Length);
        context.Response.Close();
    }
}
