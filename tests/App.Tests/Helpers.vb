' Support for the tests. Database builds a fresh SQLite file named rssData.mdb and reads it back.
' PageServer serves fixed pages over HTTP from a background thread. Ui runs form code while
' catching message boxes, counts SQLite connections left open, and calls private members. The
' assembly attribute runs tests one at a time, which they need because Database.Create moves the
' process-wide current folder and MessagesDuring watches every open form.
Imports System.Net
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' A fresh rssData.mdb from the shipped schema in a folder of its own, made the current folder
' as the program expects.
Public Class Database
    Public Shared Sub Create(ParamArray feeds As String()())
        ' A new folder for each call gives every test an empty database.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "app-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim schema As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "rssData.sql"))
        ' Must come before Execute: both its connection string and the program's name rssData.mdb
        ' relative to the current folder, and opening without FailIfMissing creates the file
        ' there.
        Environment.CurrentDirectory = folder
        Execute(schema)
        For Each feed As String() In feeds
            ' Each feed array gives URL, WebName and TypeId, in that order, for the three
            ' placeholders; AddDate is fixed text.
            Execute("INSERT INTO rssData(URL, WebName, AddDate, TypeId) VALUES(?, ?, '2026-01-02 03:04:05', ?)", feed)
        Next
    End Sub

    Public Shared Sub Execute(ByVal sql As String, ParamArray values As Object())
        Using connection As New SQLiteConnection("Data Source=rssData.mdb"), command As New SQLiteCommand(sql, connection)
            For Each value As Object In values
                ' Unnamed parameters bind to the ? placeholders by position, in the order given.
                command.Parameters.Add(New SQLiteParameter() With {.Value = value})
            Next
            connection.Open()
            command.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function Rows() As DataTable
        Dim table As New DataTable()
        ' Ordering by ID gives the tests a stable order for indexing Rows(0) and Rows(1).
        Using adapter As New SQLiteDataAdapter("SELECT URL, WebName, AddDate, TypeId FROM rssData ORDER BY ID", "Data Source=rssData.mdb")
            adapter.Fill(table)
        End Using
        Return table
    End Function
End Class

' Serves the given pages on 127.0.0.1 at a free port; other paths answer 404.
Public Class PageServer
    Implements IDisposable

    Private ReadOnly _listener As New HttpListener()
    Public ReadOnly BaseUrl As String

    Public Sub New(ByVal pages As Dictionary(Of String, String))
        ' Binding port 0 makes the system pick a free port; the probe is stopped so the
        ' HttpListener can take that port.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        BaseUrl = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        _listener.Prefixes.Add(BaseUrl)
        _listener.Start()
        Dim worker As New Threading.Thread(
            Sub()
                While _listener.IsListening
                    Try
                        Dim context As HttpListenerContext = _listener.GetContext()
                        Dim page As String = Nothing
                        ' The path loses its leading slash, so /feed.xml matches the key feed.xml.
                        If pages.TryGetValue(context.Request.Url.AbsolutePath.TrimStart("/"c), page) Then
                            ' {base} becomes this server's own address, so pages can link back to
                            ' it.
                            Dim body As Byte() = Text.Encoding.UTF8.GetBytes(page.Replace("{base}", BaseUrl))
                            context.Response.OutputStream.Write(body, 0, body.Length)
                        Else
                            context.Response.StatusCode = 404
                        End If
                        ' Closing sends the response; a 404 goes out with an empty body.
                        context.Response.Close()
                    Catch ex As Exception
                        ' GetContext throws once Dispose closes the listener, and that ends the
                        ' thread.
                        Return
                    End Try
                End While
            End Sub)
        ' A background thread never keeps the test process alive while it waits for a request.
        worker.IsBackground = True
        worker.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Close()
    End Sub
End Class

Public Module Ui
    ' Runs the action while a timer closes every message box that it opens; returns their texts.
    Public Function MessagesDuring(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, so about every 100 ms it runs inside a
        ' message box's modal loop.
        Using timer As New Timer() With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If form.GetType().Name = "MessageBoxForm" Then
                            For Each field As FieldInfo In form.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                                ' Every string field is collected, so a box can add its caption as
                                ' well as its text; tests only check with Contains.
                                If field.FieldType Is GetType(String) Then texts.Add(CStr(field.GetValue(form)))
                            Next
                            form.Close()
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return texts
    End Function

    ' Runs the action and returns how many SQLite connections it opened and left open.
    Public Function ConnectionsLeftOpen(ByVal action As Action) As Integer
        Dim open As New HashSet(Of Object)
        Dim count As SQLiteConnectionEventHandler =
            Sub(sender As Object, e As ConnectionEventArgs)
                ' Keyed by connection object, so a connection opened and then closed counts zero.
                If e.EventType = SQLiteConnectionEventType.Opened Then open.Add(sender)
                If e.EventType = SQLiteConnectionEventType.Closed Then open.Remove(sender)
            End Sub
        AddHandler SQLiteConnection.Changed, count
        action()
        RemoveHandler SQLiteConnection.Changed, count
        Return open.Count
    End Function

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        ' Only non-public instance methods are found, by exact name; exceptions from the method
        ' arrive wrapped in TargetInvocationException.
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    Public Function Shown(Of T As {Form, New})() As T
        Dim form As New T()
        form.Show()
        ' Lets posted messages, such as the Shown event, run before the test reads the form.
        Application.DoEvents()
        Return form
    End Function
End Module
