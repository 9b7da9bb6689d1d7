Imports Xunit

Public Class Imagen
    Inherits Ui

    Private Shared ReadOnly Rojo As Color = Color.FromArgb(200, 20, 30)
    Private Shared ReadOnly Amarillo As Color = Color.FromArgb(250, 210, 0)
    Private Shared ReadOnly Azul As Color = Color.FromArgb(30, 60, 200)

    ''' <summary>Clicks the base picture over pixel (x, y) of the picture.</summary>
    Private Sub Pulsar(ByVal x As Integer, ByVal y As Integer, Optional ByVal boton As MouseButtons = MouseButtons.Left)
        ' k is the display scale, and (x + 0.5) * k hits the middle of pixel x; for example k = 3
        ' and x = 5 give 16.5, which CInt rounds to even, 16.
        Dim k As Double = f.PictureBox1.Image.Width / f.PictureBox3.Image.Width
        Llamar("PictureBox1_MouseDown1", f.PictureBox1, New MouseEventArgs(boton, 1, CInt((x + 0.5) * k), CInt((y + 0.5) * k), 0))
    End Sub

    Private Function Paleta() As Color()
        Return f.ListBox2.Items.Cast(Of Color).ToArray()
    End Function

    ''' <summary>Every pattern pixel is the palette colour nearest to its base pixel.</summary>
    Private Sub CadaPuntoEsElMasProximo(ByVal paleta As Color())
        Dim base = CType(Campo("imageninicial"), Color(,))
        Dim p = Patron()
        For x = 0 To p.GetLength(0) - 1
            For y = 0 To p.GetLength(1) - 1
                Dim b = base(x, y)
                Assert.Contains(p(x, y), paleta)
                ' Only the distance must be the minimum, so ties between equally near colours
                ' pass.
                Assert.Equal(paleta.Min(Function(c) Distancia(b, c)), Distancia(b, p(x, y)))
            Next
        Next
    End Sub

    <Fact>
    Public Sub AbrirConvierteCadaPixelAlHiloMasProximo()
        Dim origen = Degradado(60, 40)
        AbrirImagen(origen)
        Dim dmc = Carta()
        Dim base = CType(f.PictureBox3.Image, Bitmap)
        For x = 0 To 59
            For y = 0 To 39
                Dim o = origen.GetPixel(x, y)
                ' Each source pixel becomes a chart thread at minimum Distancia; any tie passes.
                Assert.Equal(dmc.Min(Function(c) Distancia(o, c)), Distancia(o, base.GetPixel(x, y)))
            Next
        Next
        Assert.True(f.listahilos.Enabled)
        Assert.Equal("60 x 40", f.puntos.Text)
    End Sub

    <Fact>
    Public Sub PatronAutomaticoYDeNColores()
        AbrirImagen(Degradado(60, 40))
        f.ToolStripMenuItem12.PerformClick()
        ' The automatic pattern takes every distinct base colour as its palette and ticks each
        ' one.
        Dim todos = CType(Campo("imageninicial"), Color(,)).Cast(Of Color).Distinct().ToArray()
        Assert.Equal(todos.Length, f.ListBox2.Items.Count)
        CadaPuntoEsElMasProximo(todos)
        Assert.Equal(todos.Length, f.listahilos.CheckedItems.Count)
        Assert.True(f.CrearBordado.Enabled)

        ' patron(5) keeps at most five colours. Only 2 to 5 are required, but the palette must
        ' equal those actually used.
        Llamar("patron", 5)
        Dim cinco = Patron().Cast(Of Color).Distinct().ToArray()
        Assert.InRange(cinco.Length, 2, 5)
        Assert.Equal(cinco.Length, f.ListBox2.Items.Count)
        Dim base = CType(Campo("imageninicial"), Color(,))
        Dim p = Patron()
        For x = 0 To 59
            For y = 0 To 39
                Dim b = base(x, y)
                Assert.Equal(cinco.Min(Function(c) Distancia(b, c)), Distancia(b, p(x, y)))
            Next
        Next
    End Sub

    <Fact>
    Public Sub ElegirYQuitarColoresDelPatron()
        ' 20 × 30 with red in rows 0–9, yellow in 10–19 and blue in 20–29.
        AbrirImagen(Bandas(20, Rojo, 10, Amarillo, 10, Azul, 10))
        Dim hilos = CType(f.PictureBox3.Image, Bitmap)
        Dim hiloRojo = hilos.GetPixel(0, 0), hiloAmarillo = hilos.GetPixel(0, 15), hiloAzul = hilos.GetPixel(0, 25)
        Pulsar(5, 5)
        Pulsar(5, 15)
        ' The later pick, yellow, is listed first.
        Assert.Equal({hiloAmarillo, hiloRojo}, Paleta())
        CadaPuntoEsElMasProximo(Paleta())
        ' A click on a colour already in the palette does not add it again.
        Pulsar(5, 15)
        Assert.Equal(2, f.ListBox2.Items.Count)
        Pulsar(5, 25)
        Pulsar(5, 25)
        Assert.Equal(3, f.ListBox2.Items.Count)
        ' Cast walks the pattern column by column from (0, 0) down, so the bands come out in
        ' top-to-bottom order.
        Assert.Equal({hiloRojo, hiloAmarillo, hiloAzul}, Patron().Cast(Of Color).Distinct().ToArray())
        Assert.Equal(3, f.listahilos.CheckedItems.Count)

        ' The click at (5, 3) drops blue, the last pick, which is listed first.
        Llamar("carta2_MouseDown1", f.carta2, New MouseEventArgs(MouseButtons.Left, 1, 5, 3, 0))
        Assert.Equal({hiloAmarillo, hiloRojo}, Paleta())
        Pulsar(5, 25)
        Dim k As Double = f.PictureBox2.Image.Width / 20
        ' Clicking a pattern pixel in the blue band drops its thread from the palette, the pattern
        ' and the ticked list.
        Llamar("PictureBox2_MouseDown1", f.PictureBox2, New MouseEventArgs(MouseButtons.Left, 1, CInt(5 * k), CInt(25.5 * k), 0))
        Assert.Equal({hiloAmarillo, hiloRojo}, Paleta())
        Assert.DoesNotContain(hiloAzul, Patron().Cast(Of Color))
        Assert.Equal(2, f.listahilos.CheckedItems.Count)
        ' With two threads left, removing through the pattern or the list is refused.
        Llamar("PictureBox2_MouseDown1", f.PictureBox2, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
        Llamar("carta2_MouseDown1", f.carta2, New MouseEventArgs(MouseButtons.Left, 1, 5, 3, 0))
        Assert.Equal(2, f.ListBox2.Items.Count)
    End Sub

    <Fact>
    Public Sub NoSeEligenMasDe153Colores()
        AbrirImagen(Degradado(60, 40))
        For i = 0 To 152
            f.ListBox2.Items.Add(Carta()(i))
        Next
        ' A 154th colour is refused, and the cursor returns to Arrow.
        Pulsar(30, 20)
        Assert.Equal(153, f.ListBox2.Items.Count)
        Assert.Equal(Cursors.Arrow, f.PictureBox1.Cursor)
    End Sub

    <Fact>
    Public Sub ZoomYDesplazamiento()
        AbrirImagen(Degradado(60, 40))
        f.ToolStripMenuItem12.PerformClick()
        Llamar("Form1_KeyPress", f, New KeyPressEventArgs("r"c))
        Assert.Equal(60, f.PictureBox1.Width)
        Assert.Equal("1X", f.zoom.Text)
        Assert.True(f.TamañoRealToolStripMenuItem3.Checked)
        Llamar("Form1_KeyPress", f, New KeyPressEventArgs("+"c))
        Assert.Equal(120, f.PictureBox1.Width)
        Assert.Equal(f.PictureBox1.Size, f.PictureBox2.Size)
        Assert.False(f.TamañoRealToolStripMenuItem3.Checked)
        ' Under Mono the wheel goes to the focused control: the picture takes the focus as the pointer enters it.
        For Each caja In {f.PictureBox1, f.PictureBox2}
            Evento(caja, "OnMouseEnter", EventArgs.Empty)
            Application.DoEvents()
            Assert.True(caja.Focused)
            ' A wheel delta of 120 halves the zoom and -120 doubles it, in both pictures.
            Evento(caja, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
            Assert.Equal(60, f.PictureBox1.Width)
            Assert.Equal("1X", f.zoom.Text)
            Evento(caja, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
            Assert.Equal(120, f.PictureBox2.Width)
            Assert.Equal("2X", f.zoom.Text)
        Next
        Llamar("Form1_KeyPress", f, New KeyPressEventArgs("-"c))
        Assert.Equal(60, f.PictureBox1.Width)
        f.AumentarZoomToolStripMenuItem1.PerformClick()
        Assert.Equal("2X", f.zoom.Text)
        f.ReducirZoomToolStripMenuItem1.PerformClick()
        Assert.Equal(60, f.PictureBox2.Width)
        Llamar("PictureBox1_MouseDown1", f.PictureBox1, New MouseEventArgs(MouseButtons.Middle, 1, 0, 0, 0))
        Assert.True(f.AjustarAMarcoToolStripMenuItem2.Checked)
        ' Middle click fits the picture to the frame: one side fills the panel less its 2 px
        ' border.
        Assert.True(f.PictureBox1.Width = f.Panel1.Width - 2 OrElse f.PictureBox1.Height = f.Panel1.Height - 2)

        Llamar("Form1_KeyPress", f, New KeyPressEventArgs("+"c))
        Assert.True(f.hs.Enabled)
        f.hs.Value = f.hs.Minimum
        ' Scrolling moves both pictures by the same negative offset, and hs1 follows.
        Llamar("hs_Scroll_1", f.hs, New ScrollEventArgs(ScrollEventType.ThumbPosition, f.hs.Minimum))
        Assert.Equal(f.hs.Minimum, f.PictureBox1.Left)
        Assert.Equal(f.hs.Minimum, f.PictureBox2.Left)
        Assert.Equal(f.hs.Minimum, f.hs1.Value)
    End Sub

    <Fact>
    Public Sub ImagenConTransparenciaDaElPatronDe153YBloqueaLosHilos()
        ' A new Bitmap starts fully transparent, so rows 10–19 stay transparent.
        Dim b As New Bitmap(20, 20)
        For x = 0 To 19
            For y = 0 To 9
                b.SetPixel(x, y, Rojo)
            Next
        Next
        AbrirImagen(b)
        Assert.False(f.listahilos.Enabled)
        Assert.False(f.ToolStripMenuItem6.Enabled)
        ' One colour plus transparency, in the same form zoom3 writes in Label2.
        Assert.Equal("1 + T", f.Label3.Text)
        Assert.Equal(0, Patron()(5, 15).A)
        Assert.True(f.CrearBordado.Enabled)
        Llamar("PictureBox2_MouseDown1", f.PictureBox2, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
        ' The only thread is kept.
        Assert.Equal(1, f.ListBox2.Items.Count)

        ' An opaque picture unlocks the threads again and starts with an empty palette.
        AbrirImagen(Bandas(20, Rojo, 10, Azul, 10))
        Assert.True(f.listahilos.Enabled)
        Assert.True(f.ToolStripMenuItem6.Enabled)
        Assert.Equal("2", f.Label2.Text)
        Assert.Equal(0, f.ListBox2.Items.Count)
    End Sub
End Class
