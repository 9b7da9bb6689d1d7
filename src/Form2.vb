Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CurDir is the working directory, not necessarily the executable's folder.
        WebBrowser1.Navigate(CurDir() & "\Ayuda.html")
    End Sub
End Class
