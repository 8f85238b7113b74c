Namespace My
    ' The start: the application framework opens Form1 as the main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.rssReader.Form1
        End Sub
    End Class
End Namespace
