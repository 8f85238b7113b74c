' Builds its two controls in code rather than in a designer file, copies the main window's caption
' into the label when it loads, and closes from the button or the Enter key.
Namespace rssReader
' The about window of the 帮助 menu: the program's title and a button that closes it.
Public Class aboutUs
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTitle As New System.Windows.Forms.Label
    Friend WithEvents btnClose As New System.Windows.Forms.Button

    Public Sub New()
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(12, 20)
        Me.btnClose.Location = New System.Drawing.Point(107, 60)
        Me.btnClose.Text = "确定"
        ' Enter presses the close button, whose click handler closes the window, so the keyboard
        ' closes it too.
        Me.AcceptButton = Me.btnClose
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(290, 100)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Text = "关于"
    End Sub

    Private Sub aboutUs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Form1 here is the default instance, the same one the application framework opens as the
        ' main window, so the label shows whatever caption that window has at load time.
        Me.lblTitle.Text = Form1.Text
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
End Namespace
