Imports Xunit

Public Class Inicio
    Inherits Ui

    <Fact>
    Public Sub CargaLos447HilosConSuIcono()
        Assert.Equal(447, f.listahilos.Items.Count)
        ' The image list has one image more than there are threads: list item i shows image i + 1,
        ' so no item uses image 0.
        Assert.Equal(448, f.hilos.Images.Count)
        Dim dmc = Carta()
        For i = 0 To 446
            Assert.Equal(CStr(f.listadmcn.Items(i)), f.listahilos.Items(i).Text)
            Assert.Equal(Color.FromArgb(CInt(f.listadmcr.Items(i)), CInt(f.listadmcg.Items(i)), CInt(f.listadmcb.Items(i))), dmc(i))
            Assert.Equal(i + 1, f.listahilos.Items(i).ImageIndex)
            ' Pixel (24, 14) of each thread's icon must be that thread's colour from the chart.
            Assert.Equal(dmc(i).ToArgb(), CType(f.hilos.Images(i + 1), Bitmap).GetPixel(24, 14).ToArgb())
        Next
        Assert.Equal(4, f.Controls.OfType(Of TabControl).Single().TabPages.Count)
    End Sub
End Class
