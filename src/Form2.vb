Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The page ships beside the program, whatever the working directory.
        WebBrowser1.Navigate(Application.StartupPath & "\Ayuda.html")
    End Sub
End Class
