''' <summary>
''' Gallery window: lists the pictures named in galeria.txt at the gallery's address (the
''' "galeria" setting of the program's config file), shows the selected one in p2 and opens it in
''' the main window as a new design.
''' </summary>
Public Class Form4

    Private Function galeria() As String
        Return System.Configuration.ConfigurationManager.OpenExeConfiguration(GetType(Form4).Assembly.Location).AppSettings.Settings("galeria").Value
    End Function

    ''' <summary>
    ''' The list is read as the window is first shown, before it appears, so that a failure to read
    ''' it reaches the caller of Show: Form1's gallery menu then reports it and hides this window.
    ''' </summary>
    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        If value AndAlso lista.Items.Count = 0 Then
            Using cliente As New System.Net.WebClient
                lista.Items.AddRange(cliente.DownloadString(galeria() & "galeria.txt").Split(New Char() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries))
            End Using
            If lista.Items.Count > 0 Then lista.SelectedIndex = 0
        End If
        MyBase.SetVisibleCore(value)
    End Sub

    Private Sub lista_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lista.SelectedIndexChanged
        Using cliente As New System.Net.WebClient
            p2.Image = New Bitmap(New IO.MemoryStream(cliente.DownloadData(galeria() & lista.Text)))
        End Using
    End Sub

    Private Sub AbrirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbrirToolStripMenuItem.Click
        If p2.Image Is Nothing Then Exit Sub
        Me.Hide()
        Form1.abririmagen2()
    End Sub
End Class
