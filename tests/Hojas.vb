Imports Xunit

Public Class Hojas
    Inherits Ui

    ''' <summary>Opens a picture of 100 x 120 stitches in three chart threads and builds its pattern.</summary>
    Private Function Patron100x120() As Color()
        Dim dmc = Carta()
        ' Band heights 60, 50 and 10 add up to the 120 rows, so dmc(0) covers rows 0–59, dmc(1)
        ' rows 60–109 and dmc(2) rows 110–119.
        AbrirImagen(Bandas(100, dmc(0), 60, dmc(1), 50, dmc(2), 10))
        f.ToolStripMenuItem12.PerformClick()
        Return {dmc(0), dmc(1), dmc(2)}
    End Function

    Private Sub VerHoja(ByVal columna As Integer, ByVal fila As Integer)
        ' The column of sheets goes to trac. The row goes to tracv as a negative value, since its
        ' range runs below 0. For row 1, tracv is left as it is.
        f.trac.Value = columna
        Llamar("trac_Scroll", f.trac, EventArgs.Empty)
        If fila > 1 Then
            f.tracv.Value = -fila
            Llamar("tracv_Scroll1", f.tracv, EventArgs.Empty)
        End If
    End Sub

    Private Function Pixel(ByVal x As Integer, ByVal y As Integer) As Color
        ' Coordinates count from (59, 50) of the sheet image, so with 25 px squares Pixel(25 * c +
        ' 12, 25 * r + 12) is the middle of square (c, r).
        Return CType(f.PictureBox11.Image, Bitmap).GetPixel(59 + x, 50 + y)
    End Function

    <Fact>
    Public Sub HojasConLasColumnasYFilasSobrantes()
        Dim c = Patron100x120()
        ' Three columns of sheets plus the sign sheet give a trac Maximum of 4, and three rows of
        ' sheets give a tracv Minimum of -3.
        Assert.Equal(4, f.trac.Maximum)
        Assert.Equal(-3, f.tracv.Minimum)
        Assert.Equal("Hoja 1.1", f.Label6.Text)
        ' The asserts fit sheets of 37 columns by 55 rows: 100 − 2 × 37 leaves 26 columns (0–25)
        ' on sheet 3.3, and 120 − 2 × 55 leaves 10 rows (0–9), all of dmc(2).
        VerHoja(3, 3)
        Assert.Equal("Hoja 3.3", f.Label6.Text)
        Assert.Equal(c(2).ToArgb(), Pixel(25 * 25 + 12, 9 * 25 + 12).ToArgb())
        ' Black at x = 26 * 25 is the line closing the 26th column; white lies beyond it and below
        ' row 9.
        Assert.Equal(Color.Black.ToArgb(), Pixel(26 * 25, 5).ToArgb())
        Assert.Equal(Color.White.ToArgb(), Pixel(26 * 25 + 5, 12).ToArgb())
        Assert.Equal(Color.White.ToArgb(), Pixel(12, 10 * 25 + 5).ToArgb())
        VerHoja(2, 2)
        Assert.Equal("Hoja 2.2", f.Label6.Text)
        Assert.Equal(c(0).ToArgb(), Pixel(12, 12).ToArgb())
        ' Square (36, 54) of sheet 2.2 is column 73 and row 109 of the pattern, the last row of
        ' dmc(1).
        Assert.Equal(c(1).ToArgb(), Pixel(36 * 25 + 12, 54 * 25 + 12).ToArgb())
        Escrito(f.PictureBox11.Image, "Hoja 2.2", f.Label8.Font, 0, -29)
        Escrito(f.PictureBox11.Image, "60", f.Label8.Font, -25, 5 * 25 - 7)
    End Sub

    <Fact>
    Public Sub HojaDeSignosConPuntosMetrosYMadejas()
        Dim dmc = Carta()
        AbrirImagen(Bandas(20, dmc(0), 25, dmc(1), 15, dmc(2), 5))
        f.ToolStripMenuItem12.PerformClick()
        ' The last trac position is the sign sheet, where the row bar is disabled.
        VerHoja(f.trac.Maximum, 1)
        Assert.Equal("Hoja de signos", f.Label6.Text)
        Assert.False(f.tracv.Enabled)
        Dim hoja = f.PictureBox11.Image
        ' 20 columns by 25 + 15 + 5 = 45 rows, all on one sheet.
        Escrito(hoja, "3 Colores           20 x 45 Puntos              1 Hojas", f.Label8.Font, 25, 1350)
        ' Stitches are 20 × 25, 20 × 15 and 20 × 5. The metres are 0.0088 m per stitch: 500 ×
        ' 0.0088 = 4.4, 300 × 0.0088 = 2.64 and 100 × 0.0088 = 0.88.
        Dim filas = {New String() {"150", "4.4 m.", "500 ptos", "0+3/4 @"}, New String() {"151", "2.64 m.", "300 ptos", "0+1/2 @"}, New String() {"152", "0.88 m.", "100 ptos", "0+1/4 @"}}
        For i = 0 To 2
            Escrito(hoja, filas(i)(0), f.fa.Font, 50, 28 + i * 50)
            Escrito(hoja, filas(i)(1), f.Label8.Font, 100, 19 + i * 50)
            Escrito(hoja, filas(i)(2), f.Label8.Font, 100, 45 + i * 50)
            Escrito(hoja, filas(i)(3), f.Label8.Font, 100, 32 + i * 50)
            ' Each thread takes a 50 px row on the sign sheet, with its swatch centred 37 px in.
            Assert.Equal(dmc(i).ToArgb(), Pixel(37, 37 + i * 50).ToArgb())
        Next
    End Sub

    <Fact>
    Public Sub HojaDeSignosRedibujadaPorSimbolosYColores()
        Dim dmc = Carta()
        Dim partes As New List(Of Object)
        For i = 0 To 26
            partes.Add(dmc(i))
            partes.Add(1)
        Next
        ' 27 bands one row high each.
        AbrirImagen(Bandas(2, partes.ToArray()))
        f.ToolStripMenuItem12.PerformClick()
        VerHoja(f.trac.Maximum, 1)
        f.ToolStripMenuItem24.PerformClick()
        ' With 27 threads the list wraps: entries 0–25 fill a first column 50 px apart, and entry
        ' 26 opens a second column 150 px to the right.
        Escrito(f.PictureBox11.Image, CStr(f.listadmcn.Items(1)), f.fa.Font, 50, 50 + 28)
        Escrito(f.PictureBox11.Image, CStr(f.listadmcn.Items(26)), f.fa.Font, 150 + 50, 28)
        ' Each of these menu clicks redraws the sign sheet; after them the swatches show the
        ' thread colours again.
        f.ToolStripMenuItem24.PerformClick()
        f.ToolStripMenuItem23.PerformClick()
        Assert.Equal(dmc(1).ToArgb(), Pixel(37, 50 + 37).ToArgb())
        Assert.Equal(dmc(26).ToArgb(), Pixel(150 + 37, 37).ToArgb())
    End Sub

    <Fact>
    Public Sub SimbolosColoresYTamano()
        Dim c = Patron100x120()
        f.ToolStripMenuItem24.PerformClick()
        Assert.False(f.ToolStripMenuItem24.Checked)
        ' With ToolStripMenuItem24 unchecked the squares lose their colour; they regain it once it
        ' is clicked again.
        Assert.Equal(Color.White.ToArgb(), Pixel(12, 12).ToArgb())
        f.ToolStripMenuItem23.PerformClick()
        Assert.True(f.ToolStripMenuItem23.Checked)
        f.ToolStripMenuItem24.PerformClick()
        Assert.Equal(c(0).ToArgb(), Pixel(12, 12).ToArgb())
        f.ToolStripMenuItem29.PerformClick()
        Assert.Equal(DockStyle.Fill, f.PictureBox11.Dock)
        Assert.False(f.ToolStripMenuItem25.Checked)
        f.ToolStripMenuItem25.PerformClick()
        ' ToolStripMenuItem25 shows the sheet at 1043 × 1475, larger than its frame, so hs2
        ' becomes usable.
        Assert.Equal(New Size(1043, 1475), f.PictureBox11.Size)
        Assert.True(f.hs2.Enabled)
    End Sub

    <Fact>
    Public Sub HojaDeSignosDeUnPatronTransparente()
        Dim dmc = Carta()
        ' Rows 10–19 are transparent. No pattern menu is clicked, as opening such a picture
        ' already gives its pattern.
        Dim b = Bandas(20, dmc(0), 10, Color.Transparent, 10)
        AbrirImagen(b)
        VerHoja(f.trac.Maximum, 1)
        Escrito(f.PictureBox11.Image, "150", f.fa.Font, 50, 28)
        f.ToolStripMenuItem24.PerformClick()
        Escrito(f.PictureBox11.Image, "150", f.fa.Font, 50, 28)
        f.ToolStripMenuItem24.PerformClick()
        f.ToolStripMenuItem23.PerformClick()
        ' ToolStripMenuItem23 stays unchecked for a transparent pattern.
        Assert.False(f.ToolStripMenuItem23.Checked)
        ' Only dmc(0) counts as a colour, yet the size is the whole 20 × 20.
        Escrito(f.PictureBox11.Image, "1 Colores           20 x 20 Puntos              1 Hojas", f.Label8.Font, 25, 1350)
    End Sub

    <Fact>
    Public Sub TamanoDeCuadriculaYBordado()
        Dim c = Patron100x120()
        f.mm4.PerformClick()
        ' Clicking mm4 again below keeps it checked.
        Assert.True(f.mm4.Checked)
        Assert.False(f.mm5.Checked)
        Assert.Equal(4, f.trac.Maximum)
        Assert.Equal(-2, f.tracv.Minimum)
        VerHoja(3, 2)
        ' At 20 px squares the asserts fit sheets of 46 columns by 68 rows: 100 − 2 × 46 leaves 8
        ' columns (0–7) on sheet 3, and 120 − 68 leaves 52 rows (0–51) on the second row of
        ' sheets.
        Assert.Equal(c(2).ToArgb(), Pixel(7 * 20 + 10, 51 * 20 + 10).ToArgb())
        Assert.Equal(Color.White.ToArgb(), Pixel(8 * 20 + 10, 10).ToArgb())
        Assert.Equal(Color.White.ToArgb(), Pixel(10, 52 * 20 + 10).ToArgb())
        f.mm4.PerformClick()
        Assert.True(f.mm4.Checked)
        Dim anterior = f.PictureBox9.Image
        f.mm25.PerformClick()
        ' Changing the square size replaces the embroidery and disposes the old bitmap; reading
        ' Width of a disposed Bitmap throws ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() anterior.Width)
        Assert.Equal(3, f.trac.Maximum)
        Assert.Equal(-2, f.tracv.Minimum)
        Dim bordado = CType(f.PictureBox9.Image, Bitmap)
        Assert.True(f.PictureBox9.Enabled)
        ' A 100 px margin on each side plus 10 px per stitch: 100 + 100 × 10 + 100 = 1200 wide and
        ' 100 + 120 × 10 + 100 = 1400 high.
        Assert.Equal(New Size(1200, 1400), bordado.Size)
        Dim punto = CType(f.PictureBox7.Image, Bitmap).GetPixel(5, 5)
        ' Each channel of the stitch texture in PictureBox7 is shifted by the thread colour minus
        ' 150 and capped at 255; square (0, 115) is dmc(2).
        Dim tono = Color.FromArgb(Math.Min(255, CInt(punto.R) - 150 + c(2).R), Math.Min(255, CInt(punto.G) - 150 + c(2).G), Math.Min(255, CInt(punto.B) - 150 + c(2).B))
        Assert.Equal(tono.ToArgb(), bordado.GetPixel(100 + 5, 100 + 115 * 10 + 5).ToArgb())
    End Sub

    <Fact>
    Public Sub BordadoYSusZoom()
        Dim c = Patron100x120()
        f.CrearBordado.PerformClick()
        ' The button disables itself once the embroidery exists.
        Assert.False(f.CrearBordado.Enabled)
        Dim bordado = CType(f.PictureBox9.Image, Bitmap)
        Assert.Equal(New Size(1200, 1400), bordado.Size)
        Assert.Equal(c(0).ToArgb(), bordado.GetPixel(100 + 3, 100 + 3).ToArgb())
        Assert.Equal(c(1).ToArgb(), bordado.GetPixel(100 + 99 * 10 + 5, 100 + 60 * 10 + 5).ToArgb())
        Assert.Equal(Color.White.ToArgb(), bordado.GetPixel(50, 50).ToArgb())
        ' 444, 889, 1778 and 2222 are about 1, 2, 4 and 5 times 444.4, while ZoomX3 gives the
        ' image's own 1200.
        Assert.Equal(444, f.PictureBox9.Width)
        f.ToolStripMenuItem19.PerformClick()
        Assert.Equal(889, f.PictureBox9.Width)
        f.ZoomX3ToolStripMenuItem.PerformClick()
        Assert.Equal(1200, f.PictureBox9.Width)
        f.ZoomX4ToolStripMenuItem.PerformClick()
        Assert.Equal(1778, f.PictureBox9.Width)
        f.ZoomX5ToolStripMenuItem.PerformClick()
        Assert.Equal(2222, f.PictureBox9.Width)
        Assert.True(f.HScrollBar1.Enabled)
        f.HScrollBar1.Value = f.HScrollBar1.Minimum
        Llamar("HScrollBar1_Scroll1", f.HScrollBar1, New ScrollEventArgs(ScrollEventType.ThumbPosition, f.HScrollBar1.Minimum))
        ' The scroll value becomes the picture's Left, a negative offset.
        Assert.Equal(f.HScrollBar1.Minimum, f.PictureBox9.Left)
        f.ToolStripMenuItem20.PerformClick()
        Assert.Equal(DockStyle.Fill, f.PictureBox9.Dock)
        Assert.False(f.HScrollBar1.Enabled)
        f.ToolStripMenuItem18.PerformClick()
        Assert.Equal(444, f.PictureBox9.Width)
        f.ToolStripMenuItem12.PerformClick()
        f.CrearBordado.PerformClick()
        ' A new pattern and embroidery dispose the previous bitmap.
        Assert.Throws(Of ArgumentException)(Function() bordado.Width)
    End Sub

    <Fact>
    Public Sub PieDeHojaYGuardar()
        Patron100x120()
        f.texto1.Enabled = True
        f.texto1.Text = "Rosa"
        f.PictureBox8.Image = Bandas(30, Color.Red, 15)
        f.PictureBox8.Enabled = True
        f.CheckBox5.Checked = True
        Assert.True(f.DateTimePicker1.Enabled)
        f.CheckBox6.Checked = True
        Assert.Equal("", f.prefijo.Text)
        ' Losing focus with CheckBox6 ticked fills the empty prefix with "AH-" and unticks the
        ' box.
        Llamar("prefijo_LostFocus1", f.prefijo, EventArgs.Empty)
        Assert.Equal("AH-", f.prefijo.Text)
        Assert.False(f.CheckBox6.Checked)
        VerHoja(1, 1)
        Escrito(f.PictureBox11.Image, "Rosa", f.texto1.Font, 40, 1385)
        Escrito(f.PictureBox11.Image, f.DateTimePicker1.Text, f.DateTimePicker1.Font, 750, 1385)
        Assert.Equal(Color.Red.ToArgb(), Pixel(5 + 2, 1385 + 2).ToArgb())

        Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(carpeta)
        Dim prefijo = IO.Path.Combine(carpeta, f.prefijo.Text)
        ' guardar1 shows sheet 2.3, labelled "Hoja 2-3", and writes it to the prefix followed by
        ' "Hoja-2-3.png".
        Llamar("guardar1", 2, 3, prefijo)
        Assert.Equal("Hoja 2-3", f.Label6.Text)
        Using hoja As New Bitmap(prefijo & "Hoja-2-3.png")
            Escrito(hoja, "Hoja 2.3", f.Label8.Font, 0, -29)
            Escrito(hoja, "Rosa", f.texto1.Font, 40, 1385)
        End Using
        f.CrearBordado.PerformClick()
        Llamar("guardar1", 4, 1, prefijo)
        Assert.Equal("Hoja de signos", f.Label6.Text)
        Using signos As New Bitmap(prefijo & "Hoja-de-signos.png"), imagen As New Bitmap(prefijo & "Imagen.png"), bordado As New Bitmap(prefijo & "Bordado.png")
            ' The 9 sheets are 3 columns by 3 rows.
            Escrito(signos, "3 Colores           100 x 120 Puntos              9 Hojas", f.Label8.Font, 25, 1350)
            Assert.Equal(New Size(100, 120), imagen.Size)
            Assert.Equal(New Size(1200, 1400), bordado.Size)
        End Using
        IO.Directory.Delete(carpeta, True)
    End Sub
End Class
