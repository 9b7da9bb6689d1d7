' Renders the text of Form3.Label1 into a bitmap and rebuilds the form's pattern view from it.
' First it resets the controls, menus and adjustment values to a fresh state. Each pixel is then
' blended toward white or marked transparent and stored in the shared array imageninicial. Every
' distinct color is matched to the nearest entry of the thread table dmc, giving a reduced
' palette, and every pixel is redrawn with its nearest palette color. The result fills the thread
' list, the color list and the swatch strip carta1, and chie stays False until this rebuild has
' finished.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Sub abririmagen1()
        chie = False
        Dim texto As String = "Patrón de texto"
        Refresh()

        ' A new Bitmap starts fully transparent, so every pixel the text does not cover has alpha
        ' 0 and is later treated as transparent.
        Dim baseMap As New Bitmap(Form3.Label1.Width, Form3.Label1.Height)

        ' This only warns. Processing continues either way. For example, a 1000 by 600 label gives
        ' 600000 pixels, which is above 500000.
        If baseMap.Width * baseMap.Height > 500000 Then
            MsgBox("El tamaño de la imagen puede hacer que el uso del programa sea lento." + vbLf + vbLf + "Le recomendamos que escriba el texto por partes.", MsgBoxStyle.Exclamation, "Evrira")
        End If

        PictureBox3.Image = baseMap

        ' The text is drawn in black at the origin directly onto the bitmap that PictureBox3 now
        ' shows.
        Dim g As Graphics = Graphics.FromImage(PictureBox3.Image)
        g.DrawString(Form3.Label1.Text, Form3.Label1.Font, Brushes.Black, 0, 0)
        g.Dispose()

        brillo = 0
        contraste = 0

        rojo = 0
        verde = 0
        azul = 0

        ' PictureBox5 receives the same Bitmap object, not a separate image.
        PictureBox5.Image = PictureBox3.Image

        PictureBox1.Enabled = False
        PictureBox1.Visible = False
        PictureBox2.Enabled = False
        PictureBox2.Visible = False

        ' Giving both bounds -1 leaves the pattern array empty until a pattern is built again.
        ReDim imagenpatron(-1, -1)


        Refresh()
        PictureBox8.Enabled = False
        PictureBox9.Enabled = False
        CrearBordado.Enabled = False


        PictureBox11.Enabled = False
        PictureBox12.Enabled = False
        PictureBox9.Visible = False
        PictureBox10.Visible = False
        PictureBox11.Visible = False
        PictureBox12.Visible = False
        PictureBox1.Dock = DockStyle.None
        PictureBox2.Dock = DockStyle.None
        vs1.Enabled = False
        hs1.Enabled = False
        ToolStripMenuItem17.Enabled = False
        ColorDeTelaToolStripMenuItem.Enabled = False
        ToolStripMenuItem22.Enabled = False
        GuardarToolStripMenuItem.Enabled = False
        VScrollBar1.Enabled = False
        HScrollBar1.Enabled = False
        tracv.Enabled = False
        trac.Enabled = False

        vs2.Enabled = False
        hs2.Enabled = False
        Label7.Enabled = False
        texto1.Enabled = False
        texto2.Enabled = False
        texto3.Enabled = False
        CheckBox1.Enabled = False
        CheckBox2.Enabled = False
        CheckBox3.Enabled = False
        CheckBox4.Enabled = False
        CheckBox5.Enabled = False
        CheckBox6.Enabled = False
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False
        CheckBox6.Checked = False
        Label4.Enabled = False
        Label5.Enabled = False
        DateTimePicker1.Enabled = False
        prefijo.Enabled = False
        Label6.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        Panel10.Enabled = False

        NumericUpDown1.Value = 255
        Panel13.Enabled = False
        chi10 = True
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        carta1.Image = Nothing
        carta2.Image = Nothing
        carta1.Cursor = Cursors.Arrow
        carta2.Cursor = Cursors.Arrow
        chi11 = False
        listahilos.CheckBoxes = True
        PictureBox16.Visible = False
        ToolStripMenuItem3.Enabled = True
        PictureBox1.Cursor = Cursors.Hand

        CartaDMCToolStripMenuItem.Checked = True
        ToolStripMenuItem4.Checked = True
        ToolStripMenuItem5.Checked = False
        PorIntensidadToolStripMenuItem.Checked = False
        ToolStripMenuItem28.Checked = False
        GaurdarImagenBaseToolStripMenuItem.Enabled = True
        GuardarImagenPatrónToolStripMenuItem.Enabled = False
        TamañoCuadrículaToolStripMenuItem.Enabled = False

        mm5.Checked = True
        mm4.Checked = False
        mm3.Checked = False
        mm25.Checked = False

        ToolStripMenuItem23.Checked = True
        ToolStripMenuItem24.Checked = True
        ToolStripMenuItem25.Checked = True
        ToolStripMenuItem29.Checked = False
        KeyPreview = True

        Dim x As Integer
        Dim y1 As Integer
        Dim z1 As Integer
        '****************** Hilos en blanco ******************
        nci.Text = Str(0)

        Dim falta As Integer
        Dim i As Integer
        ReDim imageninicial(baseMap.Width - 1, baseMap.Height - 1)
        Dim pixel As Color
        For i = 0 To baseMap.Width - 1
            For j As Integer = 0 To baseMap.Height - 1
                pixel = baseMap.GetPixel(i, j)
                ' A pixel counts as opaque only above alpha 192. Its missing alpha is added to
                ' each channel to blend it toward white, capped at 255. For example, A=200 and R=0
                ' gives falta=55, so R becomes 55.
                falta = 255 - pixel.A
                If falta < 0 Then falta = 0
                If pixel.A > 192 Then
                    If falta + pixel.R > 255 Then
                        x = 255
                    Else
                        x = falta + pixel.R
                    End If
                    If falta + pixel.G > 255 Then
                        y1 = 255
                    Else
                        y1 = falta + pixel.G
                    End If
                    If falta + pixel.B > 255 Then
                        z1 = 255
                    Else
                        z1 = falta + pixel.B
                    End If
                    pixel = Color.FromArgb(255, x, y1, z1)
                Else
                    ' Any pixel with alpha 192 or less sets transparencia, and the end of this
                    ' method depends on that flag. The marker color has alpha 0, so later steps
                    ' skip it.
                    transparencia = True
                    pixel = Color.FromArgb(0, 0, 0, 1)
                End If

                imageninicial(i, j) = pixel
            Next
        Next

        Barra.Maximum = PictureBox3.Image.Width - 1
        Label1.Text = "Leyendo colores imagen original..."
        StatusStrip1.Refresh()

        '---Eliminar colores duplicados---------
        Dim sin_dup() As Object = imageninicial.Cast(Of Object)().Distinct().ToArray()
        ' sin_dup holds each distinct normalized color once. The nearest-thread search below
        ' therefore runs once per color, not once per pixel.
        fa.Text = 1
        Me.Text = "EvriRa Versión 3.0 Demo - " + texto
        Me.Refresh()
        chi.Checked = True

        ' The 447 slots match the thread table, which is indexed 0 to 446. dmcf and dmcnf form the
        ' reduced palette and are filled from index 0, with colores counting the slots used.
        Dim dmcf(446) As Color
        Dim dmcnf(446) As String
        Dim dif(446) As Integer
        Dim colores As Integer

        Dim colores_sin_dup_conv(sin_dup.Count - 1) As Color

        'imagen base
        Dim mapa As New Bitmap(PictureBox3.Image)
        Dim z As New Color
        Dim numcolores As Integer
        Dim i1 As Integer
        Cursor = Cursors.WaitCursor
        numcolores = 447
        colores = 0
        '---Conversión de colores a DMC----
        Label1.Text = "Convirtiendo colores a DMC..."
        StatusStrip1.Refresh()

        For i = 0 To sin_dup.Count - 1
            colores_sin_dup_conv(i) = CType(sin_dup(i), System.Drawing.Color)
        Next

        Barra.Maximum = colores_sin_dup_conv.Count - 1
        For i1 = 0 To colores_sin_dup_conv.Count - 1
            Barra.Value = i1
            ' Transparent markers are left out of the palette.
            If colores_sin_dup_conv(i1).A <> 0 Then
                For i = 0 To numcolores - 1
                    ' This is the sum of absolute channel differences. For example, a pixel
                    ' (10,20,30) against a thread (12,18,35) gives 2+2+5=9.
                    dif(i) = Math.Abs(CInt(colores_sin_dup_conv(i1).R) - CInt(dmc(i).R)) + Math.Abs(CInt(colores_sin_dup_conv(i1).G) - CInt(dmc(i).G)) + Math.Abs(CInt(colores_sin_dup_conv(i1).B) - CInt(dmc(i).B))
                Next
                ' IndexOf returns the first position of the minimum, so a tie goes to the thread
                ' with the lowest index.
                i = Array.IndexOf(dif.ToArray(), dif.Min())

                ' Membership is tested by thread name, so two source colors that map to the same
                ' thread add only one palette entry. Unfilled slots of dmcnf are Nothing.
                If dmcnf.Contains(dmcn(i)) = False Then
                    dmcf(colores) = Color.FromArgb(dmc(i).R, dmc(i).G, dmc(i).B)
                    dmcnf(colores) = dmcn(i)
                    colores = colores + 1
                End If
            End If
        Next

        'calculamos colores proximos de la imagen base
        dif = dif.Select(Function(x1) Integer.MaxValue).ToArray()

        ' dif was refilled with Integer.MaxValue just above. Its slots at colores and beyond are
        ' never overwritten by the loop below, so they can never win the minimum.
        Barra.Value = 0
        Barra.Maximum = PictureBox3.Image.Width - 1
        Label1.Text = "Dibujando imagen base..."
        StatusStrip1.Refresh()
        Dim y As Integer
        For i1 = 0 To PictureBox3.Image.Width - 1
            Barra.Value = i1
            For y = 0 To PictureBox3.Image.Height - 1
                If imageninicial(i1, y).A <> 0 Then
                    For i = 0 To colores - 1
                        dif(i) = Math.Abs(CInt(imageninicial(i1, y).R) - CInt(dmcf(i).R)) + Math.Abs(CInt(imageninicial(i1, y).G) - CInt(dmcf(i).G)) + Math.Abs(CInt(imageninicial(i1, y).B) - CInt(dmcf(i).B))
                    Next
                    i = Array.IndexOf(dif.ToArray(), dif.Min())
                    ' Palette entries were built with FromArgb(R,G,B), so every mapped pixel is
                    ' fully opaque.
                    z = Color.FromArgb(dmcf(i).A, dmcf(i).R, dmcf(i).G, dmcf(i).B)
                    mapa.SetPixel(i1, y, z)
                    imageninicial(i1, y) = z
                Else
                    ' Transparent markers are copied through unchanged.
                    z = imageninicial(i1, y)
                    mapa.SetPixel(i1, y, z)
                    imageninicial(i1, y) = z
                End If
            Next
        Next
        listahilos.Items.Clear()
        ' Image index 0 is kept for threads absent from the image, so thread i uses image index
        ' i+1.
        For i = 0 To 446
            listahilos.Items.Add(dmcn(i))
            listahilos.Items(i).ImageIndex = i + 1
        Next
        ' coin holds the distinct colors after mapping. A thread whose color is not among them is
        ' greyed and given image index 0.
        Dim coin() As Object = imageninicial.Cast(Of Object)().Distinct().ToArray()
        For i = 0 To 446
            listahilos.Items(i).Text = dmcn(i)
            listahilos.Items(i).ImageIndex = i + 1
            listahilos.Items(i).Checked = False
        Next
        For i = 0 To listahilos.Items.Count - 1
            If Array.IndexOf(coin, dmc(i)) < 0 Then
                listahilos.Items(i).ImageIndex = 0
                listahilos.Items(i).ForeColor = Color.LightGray
            End If
        Next
        For i = 0 To ListBox2.Items.Count - 1
            listahilos.Items(Array.IndexOf(dmc, ListBox2.Items(i))).Checked = True
        Next

        'elimina repetidos
        Dim quitad() As Object = imageninicial.Cast(Of Object)().Distinct().ToArray()
        'colores como entero para poder ordenarlos
        Dim coloresi(quitad.Count - 1) As Integer
        ' Colors are turned into integers so they can be sorted. Opaque colors have the top bit
        ' set and become negative; white is -1. The transparent marker is 1, so it sorts first in
        ' descending order.
        For i = 0 To coloresi.Count - 1
            coloresi(i) = quitad(i).toargb
        Next
        Dim orden() As Integer = coloresi.OrderByDescending(Function(c) c).ToArray()
        For i = 0 To orden.Count - 1
            ListBox1.Items.Add(Color.FromArgb(orden(i)))
        Next
        ' Each swatch row is 7 pixels tall, so the 3150-pixel strip has room for 450 rows.
        carta1.Image = New Bitmap(34, 3150)
        Dim g1 As Graphics = Graphics.FromImage(carta1.Image)
        ' The control is sized to the rows actually drawn. For example, 10 colors gives 10*7+2=72
        ' pixels.
        carta1.Height = ListBox1.Items.Count * 7 + 2

        For i = 0 To ListBox1.Items.Count - 1
            Using pincel As New SolidBrush(ListBox1.Items(i))
                g1.FillRectangle(pincel, 0, i * 7, 33, 7)
            End Using
            ' A white outline is drawn first, then a black one shifted by one pixel, which gives
            ' each swatch a two-tone border.
            g1.DrawRectangle(Pens.White, 0, i * 7, 32, 7)
            g1.DrawRectangle(Pens.Black, 1, i * 7 + 1, 32, 7)
        Next
        g1.Dispose()
        PictureBox1.Image = mapa
        PictureBox1.Enabled = True
        PictureBox1.Visible = True
        ' The empty bitmap, sized like the mapped image, is one object shared by PictureBox2,
        ' PictureBox4 and PictureBox6.
        PictureBox2.Image = New Bitmap(mapa.Width, mapa.Height)
        PictureBox4.Image = PictureBox2.Image
        PictureBox6.Image = PictureBox2.Image

        ' PictureBox3 now shows the thread-mapped image instead of the raw text bitmap.
        PictureBox3.Image = mapa
        fa.Text = 1
        Barra.Value = 0
        ZoomToolStripMenuItem1.Enabled = True
        ToolStripMenuItem6.Enabled = True

        vs.Enabled = True
        hs.Enabled = True
        ajuste()
        ListBox2.Items.Clear()
        ' chie goes back to True only after all the arrays and lists above are filled again.
        chie = True

        ' With transparent pixels present, patron(153) runs at once, and both ToolStripMenuItem6
        ' and the thread list are disabled.
        If transparencia = True Then
            patron(153)
            ToolStripMenuItem6.Enabled = False
            listahilos.Enabled = False
        Else
            listahilos.Enabled = True
        End If
    End Sub
End Class
