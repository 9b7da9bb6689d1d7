Imports Xunit

Public Class Texto
    Inherits Ui

    <Fact>
    Public Sub TextoEscritoDaUnPatronDeSusHilosConFondoTransparente()
        f.NuevoPatrónDeTextoToolStripMenuItem.PerformClick()
        Dim t = GalvaTia.My.MyProject.Forms.Form3
        t.texto1.Text = "Hola"
        ' Clicking ABRIR after writing "Hola" in Form3 makes the main window draw the text into
        ' PictureBox5 and its thread pattern into PictureBox3.
        t.ABRIRToolStripMenuItem.PerformClick()
        Dim texto = CType(f.PictureBox5.Image, Bitmap)
        Dim base = CType(f.PictureBox3.Image, Bitmap)
        Assert.Equal(t.Label1.Size, base.Size)
        Dim dmc = Carta()
        Dim opacos = 0
        For x = 0 To base.Width - 1
            For y = 0 To base.Height - 1
                Dim o = texto.GetPixel(x, y)
                ' Only pixels with alpha above 192 count as written, and every other pixel must be
                ' transparent in the pattern.
                If o.A > 192 Then
                    opacos += 1
                    ' Blends the pixel over white by adding 255 - A to each channel, capped at
                    ' 255, so R 10 with A 200 gives 65.
                    Dim blanco = Color.FromArgb(Math.Min(255, CInt(o.R) + 255 - o.A), Math.Min(255, CInt(o.G) + 255 - o.A), Math.Min(255, CInt(o.B) + 255 - o.A))
                    ' The pattern pixel only has to be as close as the nearest chart thread, so a
                    ' different thread at the same distance also passes.
                    Assert.Equal(dmc.Min(Function(c) Distancia(blanco, c)), Distancia(blanco, base.GetPixel(x, y)))
                Else
                    Assert.Equal(0, base.GetPixel(x, y).A)
                End If
            Next
        Next
        ' Fails if the render has no opaque pixels, which would let the loop pass without checking
        ' any thread.
        Assert.True(opacos > 0)
        Assert.Equal(0, Patron()(0, 0).A)
        Assert.EndsWith(" + T", f.Label3.Text)
        Assert.False(f.listahilos.Enabled)
        Assert.Equal("EvriRa Versión 3.0 Demo - Patrón de texto", f.Text)
    End Sub

    <Fact>
    Public Sub AyudaAbreLaPaginaDeLaCarpetaDelPrograma()
        f.VerAyudaToolStripMenuItem.PerformClick()
        Assert.True(GalvaTia.My.MyProject.Forms.Form2.Visible)
        Dim carpeta = IO.Path.GetDirectoryName(New Uri(GetType(Form2).Assembly.CodeBase).LocalPath)
        Assert.Contains("<h2>Hilos</h2>", IO.File.ReadAllText(IO.Path.Combine(carpeta, "Ayuda.html")))
    End Sub
End Class
