/*
 * Drives the purchase dialogs and the feedback form by calling their private click handlers. Every
 * request they make goes through the default web proxy to a local HTTP listener, which records it
 * and answers. DialogDriver's timer closes each message box and fills each save dialog, so a test
 * blocked in a modal loop can go on and then compare the texts it collected. The constructor sets
 * Mono's program path, the port, the listener and the proxy, and Dispose restores them, which ends
 * the serving thread.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using RSSReader;
using RSSReader.Properties;
using Xunit;

// The purchase tests set the process's proxy and program path, and drive WinForms' modal loops.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace RSSReader1.Tests
{
    /// <summary>
    /// The purchase flow: Step2's checks and the order it makes at the shop, Step3's filled forms,
    /// and the user's message reaching the publisher's server.
    /// </summary>
    public class PurchaseTests : IDisposable
    {
        private readonly HttpListener _server = new HttpListener();
        /// <summary>
        /// The proxy in force before the test, restored in Dispose.
        /// </summary>
        private readonly IWebProxy _proxy = WebRequest.DefaultWebProxy;
        private readonly DialogDriver _dialogs = new DialogDriver();
        /// <summary>
        /// The process's own arguments, handed back to Mono in Dispose.
        /// </summary>
        private readonly string[] _arguments = Environment.GetCommandLineArgs();

        /// <summary>The requests the server got: method, absolute URL and body.</summary>
        private readonly List<string> _requests = new List<string>();

        /// <summary>The orders the shop has numbered.</summary>
        private int _orders;

        /// <summary>
        /// Mono's Application.ExecutablePath is the process's first argument, under dotnet test the SDK's
        /// test host: point it at this folder, which holds orders/ as the program's folder does.
        /// </summary>
        [DllImport("__Internal")]
        private static extern int mono_runtime_set_main_args(int argc, string[] argv);

        /// <summary>
        /// The shop and the publisher's server, on 127.0.0.1 through the proxy setting: orders get
        /// numbers from 317 on through the redirect, anything else an OK.
        /// </summary>
        public PurchaseTests()
        {
            // Points Mono's program path at RSSReader1.exe in the test folder before any form is
            // built.
            mono_runtime_set_main_args(1, new[] { Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RSSReader1.exe") });
            // Binding port 0 gets a free loopback port from the system; the socket is stopped at
            // once so the listener can take the same port.
            TcpListener free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            int port = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            // Mono's listener takes the proxied host names only on a wildcard prefix; it answers 127.0.0.1 alone.
            _server.Prefixes.Add("http://*:" + port + "/");
            _server.Start();
            // A background thread, so a serve loop blocked in GetContext does not keep the test
            // process alive.
            new Thread(Serve) { IsBackground = true }.Start();
            // Every WebRequest that uses the default proxy now reaches the listener, whatever host
            // it names, and the listener sees the absolute URL in RawUrl.
            WebRequest.DefaultWebProxy = new WebProxy("http://127.0.0.1:" + port);
        }

        public void Dispose()
        {
            // Closing the listener makes the blocked GetContext throw, which ends Serve through
            // its catch blocks.
            WebRequest.DefaultWebProxy = _proxy;
            mono_runtime_set_main_args(_arguments.Length, _arguments);
            _server.Close();
            _dialogs.Dispose();
        }

        private void Serve()
        {
            try
            {
                while (true)
                {
                    HttpListenerContext context = _server.GetContext();
                    // The wildcard prefix accepts connections on any interface; those not from
                    // loopback are aborted and never recorded.
                    if (!IPAddress.IsLoopback(context.Request.RemoteEndPoint.Address))
                    {
                        context.Response.Abort();
                        continue;
                    }
                    string body = new StreamReader(context.Request.InputStream).ReadToEnd();
                    // Each entry is the method, raw URL and body joined by spaces, so a GET with
                    // no body ends in a space. The list is filled on this thread and read by the
                    // test.
                    lock (_requests)
                        _requests.Add(context.Request.HttpMethod + " " + context.Request.RawUrl + " " + body);
                    // Each order request is redirected to the shop's order page with ORDER_ID
                    // equal to 317 plus the orders so far: 317, 318, then 319 for a test's third
                    // order, since each test gets a new instance of the class.
                    if (context.Request.RawUrl.Contains("/order_sber_"))
                        context.Response.Redirect("http://www.shop.example/order.php?ORDER_ID=" + (317 + _orders++) + "&ID=54779");
                    // Closing sends the response; anything that is not an order gets an empty 200.
                    context.Response.Close();
                }
            }
            catch (HttpListenerException)
            {
            }
            catch (ObjectDisposedException)
            {
            }
        }

        /// <summary>
        /// A checkbox takes the value as a bool and any other control as its Text;
        /// DialogDriver.Field also finds fields declared in base classes.
        /// </summary>
        private static void Set(object control, string field, object value)
        {
            object target = DialogDriver.Field(control, field);
            if (target is CheckBox)
                ((CheckBox)target).Checked = (bool)value;
            else
                ((Control)target).Text = (string)value;
        }

        /// <summary>
        /// Calls a private handler with a null sender and EventArgs.Empty; an exception thrown
        /// inside it arrives wrapped in a TargetInvocationException.
        /// </summary>
        private static void Click(object control, string handler)
        {
            control.GetType().GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, new object[] { null, EventArgs.Empty });
        }

        /// <summary>
        /// Builds a Step2 for the method and period and fills its six inputs; nothing is checked
        /// until btnToStep3_Click runs.
        /// </summary>
        private static Step2 FilledStep2(Buy.PayMethod method, Buy.LicensePeriod period, string email, string name, string phone, string company, string inn, bool agree)
        {
            Step2 step2 = new Step2(method, period);
            Set(step2, "txtEmail", email);
            Set(step2, "txtSurname", name);
            Set(step2, "txtTelephone", phone);
            Set(step2, "CompanyTextBox", company);
            Set(step2, "INNTextBox", inn);
            Set(step2, "checkAgree", agree);
            return step2;
        }

        [Theory]
        [InlineData("IsEmail", "ivanov@mail", false)]
        [InlineData("IsINN", "500100732259", true)]
        public void BuyersDetailsFollowTheirRules(string check, string text, bool valid)
        {
            bool result = check == "IsEmail" ? Utils.IsEmail(text) : Utils.IsINN(text);
            Assert.Equal(valid, result);
        }

        [Theory]
        [InlineData(Buy.PayMethod.Qiwi, "", "Иванов", "9161234567", "", "", true, "Поле для ввода электронного адреса осталось пустым")]
        [InlineData(Buy.PayMethod.Qiwi, "ivanov@mail.example", "", "9161234567", "", "", true, "Поля \"Фамилия\" и/или \"Имя\" и/или \"Компания\" остались пустыми")]
        [InlineData(Buy.PayMethod.Check, "ivanov@mail.example", "Иванов", "9161234567", "", "7707083893", true, "Поля \"Фамилия\" и/или \"Имя\" и/или \"Компания\" остались пустыми")]
        [InlineData(Buy.PayMethod.Sberbank, "ivanov@mail.example", "Иванов", "916123456", "", "", true, "Электронный адрес, либо телефон введены некорректно")]
        [InlineData(Buy.PayMethod.Check, "ivanov@mail.example", "Иванов", "9161234567", "ООО Ромашка", "77070838931", true, "ИНН введен некорректно")]
        [InlineData(Buy.PayMethod.Sberbank, "ivanov@mail.example", "Иванов", "9161234567", "", "", false, "Заполните поле \"С текстом договора ознакомлен\"")]
        public void Step2RefusesBadDetailsWithItsMessageAndMakesNoOrder(Buy.PayMethod method, string email, string name, string phone, string company, string inn, bool agree, string message)
        {
            // Each case differs from accepted details in one place: the Sberbank case with a
            // nine-digit phone gets the email-or-phone message, the Check case with an
            // eleven-digit INN gets the INN message, and an unchecked agreement gets its own
            // message.
            Step2 step2 = FilledStep2(method, Buy.LicensePeriod.Month, email, name, phone, company, inn, agree);
            bool passed = false;
            step2.ToStep3Click += delegate { passed = true; };

            // The refusal appears as a modal message box, which DialogDriver closes after keeping
            // its text, so the click returns.
            Click(step2, "btnToStep3_Click");

            // Exactly one message, no event and no request: a refused form stops before the shop
            // is called.
            Assert.Equal(new[] { message }, _dialogs.Messages);
            Assert.False(passed);
            Assert.Empty(_requests);
        }

        [Theory]
        [InlineData(Buy.PayMethod.Sberbank, Buy.LicensePeriod.Month, "", "", "GET http://www.shop.example/order_sber_fiz.php?ID=54779&mail=ivanov%40mail.example&name=%D0%98%D0%B2%D0%B0%D0%BD%D0%BE%D0%B2&telephone=9161234567&clientid=")]
        [InlineData(Buy.PayMethod.Check, Buy.LicensePeriod.Year, "ООО Ромашка", "7707083893", "GET http://www.shop.example/order_sber_yur.php?ID=54781&mail=ivanov%40mail.example&name=%D0%98%D0%B2%D0%B0%D0%BD%D0%BE%D0%B2&telephone=9161234567&clientid=")]
        [InlineData(Buy.PayMethod.Qiwi, Buy.LicensePeriod.Year, "", "", null)]
        public void Step2SavesGoodDetailsAndHandsOnTheShopsOrderNumber(Buy.PayMethod method, Buy.LicensePeriod period, string company, string inn, string order)
        {
            Step2 step2 = FilledStep2(method, period, "ivanov@mail.example", "Иванов", "9161234567", company, inn, true);
            int? checkId = null;
            // Keeps the id passed to ToStep3Click; after three clicks it holds the last one.
            step2.ToStep3Click += delegate(int id) { checkId = id; };

            // Three orders in one run: each waits for a connection the ones before it let go.
            for (int i = 0; i < 3; i++)
                Click(step2, "btnToStep3_Click");

            Assert.Empty(_dialogs.Messages);
            // Accepted details are stored in the settings p3, p4 and p7.
            Assert.Equal("ivanov@mail.example", Settings.Default.p3);
            Assert.Equal("Иванов", Settings.Default.p4);
            Assert.Equal(company, Settings.Default.p7);
            if (order == null)
            {
                // Qiwi passes 0 on and sends nothing to the shop.
                Assert.Equal(0, checkId);
                Assert.Empty(_requests);
                return;
            }
            // The third click's order got 319. Each click makes two requests, the order and the
            // followed redirect, so there are six in all and the third order sits at index 4.
            Assert.Equal(319, checkId);
            // The expected URL ends in clientid=, followed here by the escaped p1 setting.
            Assert.StartsWith(order + Uri.EscapeDataString(Settings.Default.p1), _requests[4]);
            Assert.Equal(6, _requests.Count);
            // Check orders add the INN and the percent-encoded company after the other fields; the
            // trailing space is the empty body.
            if (method == Buy.PayMethod.Check)
                Assert.EndsWith("&inn=7707083893&company=%D0%9E%D0%9E%D0%9E%20%D0%A0%D0%BE%D0%BC%D0%B0%D1%88%D0%BA%D0%B0 ", _requests[4]);
        }

        [Theory]
        [InlineData(2, 1, "C10\tПодписка на программу «Нормативные акты» на год", "C9;C23", "Иванов", "C13;C27", "B12;B26", "Номер заказа: 42")]
        [InlineData(2, 2, "C10\tПодписка на программу «Нормативные акты» на месяц", "C9;C23", "Иванов", "C13;C27", "B12;B26", "Номер заказа: 42")]
        [InlineData(3, 1, "B21\tПодписка на программу «Нормативные акты» на год", "C18", "ООО Ромашка", "D16", "B16", "42")]
        [InlineData(3, 2, "B21\tПодписка на программу «Нормативные акты» на месяц", "C18", "ООО Ромашка", "D16", "B16", "42")]
        public void Step3FillsTheTemplateOfItsPeriodAndMethod(int method, int period, string templateCell, string nameCells, string name, string dateCells, string orderCells, string order)
        {
            // The template is expected to show p4 under method 2 and p7 under method 3, so both
            // are set to known values.
            Settings.Default.p4 = "Иванов";
            Settings.Default.p7 = "ООО Ромашка";
            string saveAs = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".xls");
            // DialogDriver answers the save dialog with this path.
            _dialogs.SaveAs = saveAs;
            Step3 step3 = new Step3(42, method, period);

            Click(step3, "DownloadButton_Click");

            // The saved cells are read from saveAs plus .txt, one line per cell in the form 1!,
            // the cell address, a tab and the value; both files are deleted before any assertion
            // can fail.
            string[] cells = File.ReadAllLines(saveAs + ".txt");
            File.Delete(saveAs);
            File.Delete(saveAs + ".txt");
            // The date has no zero padding: day 5 of month 3 gives 5.3 followed by the year.
            string today = DateTime.Now.Day + "." + DateTime.Now.Month + "." + DateTime.Now.Year;
            // The expected cells are split on semicolons because one value can go to several
            // cells, as with the two name cells of method 2.
            Assert.Contains("1!" + templateCell, cells);
            foreach (string cell in nameCells.Split(';'))
                Assert.Contains("1!" + cell + "\t" + name, cells);
            foreach (string cell in dateCells.Split(';'))
                Assert.Contains("1!" + cell + "\t" + today, cells);
            foreach (string cell in orderCells.Split(';'))
                Assert.Contains("1!" + cell + "\t" + order, cells);
        }

        [Fact]
        public void SendMessageFormPostsTheMessageToThePublishersServer()
        {
            SendMessageForm form = new SendMessageForm();
            Set(form, "txtEmail", "ivanov@mail.example");
            Set(form, "txtName", "Иванов");
            Set(form, "txtMessage", "Счет?");

            // DialogDriver closes the thank-you box, and the single recorded request is the form's
            // POST to the publisher's feedback path, with p1 as id.
            Click(form, "btnSend_Click");

            Assert.Equal(new[] { "Спасибо. Ваше сообщение отправлено." }, _dialogs.Messages);
            Assert.Equal("POST http://news-publisher.example/rss/feedback/index.php id=" + Uri.EscapeDataString(Settings.Default.p1)
                + "&mail=ivanov%40mail.example&name=%D0%98%D0%B2%D0%B0%D0%BD%D0%BE%D0%B2&text=%D0%A1%D1%87%D0%B5%D1%82%3F", Assert.Single(_requests));
        }
    }

    /// <summary>
    /// Answers the modal windows of Mono's WinForms while a test waits on them: keeps the text of each
    /// message box and closes it, and gives a save dialog the file name set in SaveAs.
    /// </summary>
    internal sealed class DialogDriver : IDisposable
    {
        /// <summary>
        /// A WinForms timer ticks on the UI thread's message loop, so it also runs inside the modal
        /// loop that a message box or dialog starts while a test waits on it.
        /// </summary>
        private readonly System.Windows.Forms.Timer _timer = new System.Windows.Forms.Timer();

        public readonly List<string> Messages = new List<string>();

        public string SaveAs;

        public DialogDriver()
        {
            // Ticks every 50 ms from construction until Dispose.
            _timer.Interval = 50;
            _timer.Tick += OnTick;
            _timer.Start();
        }

        /// <summary>
        /// GetField with NonPublic does not return private fields declared in base classes, so the
        /// search walks up the type chain; an unknown name throws MissingFieldException.
        /// </summary>
        public static object Field(object owner, string name)
        {
            for (Type type = owner.GetType(); type != null; type = type.BaseType)
            {
                FieldInfo field = type.GetField(name, BindingFlags.NonPublic | BindingFlags.Instance);
                if (field != null)
                    return field.GetValue(owner);
            }
            throw new MissingFieldException(owner.GetType().Name, name);
        }

        private void OnTick(object sender, EventArgs e)
        {
            // Works on a copy of OpenForms, since closing a form during the loop changes the
            // collection.
            foreach (Form form in Application.OpenForms.Cast<Form>().ToArray())
            {
                // Mono's message box form is recognised by its type name, and its text is read
                // from the private msgbox_text field.
                if (form.GetType().Name == "MessageBoxForm")
                {
                    Messages.Add((string)Field(form, "msgbox_text"));
                    form.Close();
                }
                else if (form.GetType().Name == "DialogForm" && SaveAs != null)
                {
                    // The dialog form's owner field holds the file dialog; the path goes into its
                    // file name box, and then its save button is pressed.
                    object dialog = Field(form, "owner");
                    ((ComboBox)Field(dialog, "fileNameComboBox")).Text = SaveAs;
                    ((Button)Field(dialog, "openSaveButton")).PerformClick();
                }
            }
        }

        public void Dispose()
        {
            // Stops the ticks so windows opened after this test are left alone.
            _timer.Dispose();
        }
    }
}
