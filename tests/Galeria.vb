Imports System.Configuration
Imports Xunit

Public Class Galeria
    Inherits Ui

    <Fact>
    Public Sub ListaLasImagenesDelServidorYAbreLaElegida()
        ' The local server below is started on the host and port of this same "galeria" setting
        ' that Form4 reads its address from.
        Dim direccion As New Uri(ConfigurationManager.OpenExeConfiguration(GetType(Form4).Assembly.Location).AppSettings.Settings("galeria").Value)
        ' With no server yet, Form4.SetVisibleCore fails while downloading the list, before it
        ' calls MyBase.SetVisibleCore, so the WebException reaches Show here and the window stays
        ' hidden.
        Assert.Throws(Of Net.WebException)(Sub() GalvaTia.My.MyProject.Forms.Form4.Show())
        Assert.False(GalvaTia.My.MyProject.Forms.Form4.Visible)

        Dim inicio As New ProcessStartInfo("python3", "-m http.server " & direccion.Port & " --bind " & direccion.Host & " --directory galeria") With {.UseShellExecute = False}
        Using servidor = Process.Start(inicio)
            Try
                ' Polls the port up to 50 times, 100 ms apart, about five seconds in all; if the
                ' server never answers, the loop just ends and the asserts below fail.
                For i = 1 To 50
                    Try
                        Using c As New Net.Sockets.TcpClient(direccion.Host, direccion.Port)
                        End Using
                        Exit For
                    Catch ex As Net.Sockets.SocketException
                        Threading.Thread.Sleep(100)
                    End Try
                Next
                Dim g = GalvaTia.My.MyProject.Forms.Form4
                g.Show()
                Assert.Equal({"degradado.png", "bandera.png", "corazon.png"}, g.lista.Items.Cast(Of String).ToArray())
                ' No selection is made here: SetVisibleCore already set index 0, which downloaded
                ' the first picture into p2.
                Assert.Equal(New Size(60, 40), g.p2.Image.Size)
                g.lista.SelectedIndex = 1
                Assert.Equal(New Size(30, 20), g.p2.Image.Size)
                g.AbrirToolStripMenuItem.PerformClick()
                Assert.False(g.Visible)
                Assert.Equal("EvriRa Versión 3.0 Demo - Imagen de la Galería", f.Text)
                Assert.Equal(New Size(30, 20), f.PictureBox3.Image.Size)
                Assert.Equal(2, f.ListBox1.Items.Count)
                Assert.True(f.listahilos.Enabled)
            Finally
                ' Kill is in Finally so a failed assert still stops the server.
                servidor.Kill()
            End Try
        End Using
    End Sub
End Class
