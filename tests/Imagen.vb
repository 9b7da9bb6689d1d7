Imports Xunit

Public Class Imagen
    Inherits Ui

    <Fact>
    Public Sub AbrirConvierteCadaPixelAlHiloMasProximo()
        Dim origen = Degradado(60, 40)
        AbrirImagen(origen)
        Dim dmc = Carta()
        Dim base = CType(f.PictureBox3.Image, Bitmap)
        For x = 0 To 59
            For y = 0 To 39
                Dim o = origen.GetPixel(x, y)
                Assert.Equal(dmc.Min(Function(c) Distancia(o, c)), Distancia(o, base.GetPixel(x, y)))
            Next
        Next
        Assert.True(f.listahilos.Enabled)
        Assert.True(f.ToolStripMenuItem6.Enabled)
    End Sub
End Class
