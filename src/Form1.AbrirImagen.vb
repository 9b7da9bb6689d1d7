' Opens an image the user picks, shrinks it to about 500,000 pixels when it is larger, and resets
' the form's controls for a new job. It then maps each pixel to the nearest of the 447 thread
' shades in dmc, with their names in dmcn. Pixels first go into imageninicial, as opaque colors or
' a transparent marker. The image's distinct colors are matched against the full palette to pick a
' smaller set of threads (dmcf/dmcnf). Every pixel is then remapped within that set to build
' imagenbase, which feeds the pictures, thread list and color chart. chie is False during the load
' and True once it has finished.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Thread names indexed like dmc (0 to 446). This method reads them to label listahilos and to
    ''' record which threads were matched.
    ''' </summary>
    Dim dmcn(446) As String

    Dim chi10 As Boolean

    ''' <summary>
    ''' Cleared at the start of abririmagen and set only after the base image, lists and chart are
    ''' built, so it is True only once a load has completed.
    ''' </summary>
    Dim chie As Boolean

    ''' <summary>
    ''' These five values are reset to 0 each time a new image is opened.
    ''' </summary>
    Dim brillo As Integer
    Dim contraste As Integer
    Dim rojo As Integer
    Dim verde As Integer
    Dim azul As Integer

    ''' <summary>
    ''' Does nothing unless the open dialog returns OK. dmc and dmcn must already hold 447 entries,
    ''' because the matching loops and list fills index them from 0 to 446.
    ''' </summary>
    Private Sub abririmagen()
        Dim x As Integer
        Dim y As Integer
        Dim archivo As String
        Dim pixel As Color
        Dim imagen As Bitmap
        Dim nombreimagen As String
        Dim falta As Integer
        Dim distintos() As Object
        Dim colores() As Color
        Dim dif(446) As Integer
        Dim numhilos As Integer
        Dim masproximo As Integer
        Dim roja As Integer
        Dim verdee As Integer
        Dim azull As Integer
        Dim araz As Single
        Dim grafico As Graphics
        Dim ventana As Rectangle
        Dim tamano As Integer
        Dim tamano2 As Integer

        chie = False
        Abrir.FileName = ""
        Abrir.Filter = "Archivos de imagen|*.BMP; *.GIF; *.EXIF; *.JPG; *.PNG; *.TIFF"
        If Abrir.ShowDialog = Windows.Forms.DialogResult.OK Then
            archivo = Abrir.FileName

            ' Dir returns just the file name, without its folder. It is used later in the window
            ' title.
            nombreimagen = Dir(archivo, FileAttribute.Normal)
            Me.Refresh()



            imagen = New Bitmap(archivo)


            If imagen.Width * imagen.Height > 500000 Then
                MsgBox("El tamaño de la imagen puede hacer que el uso del programa sea lento o que deje de funcionar." & vbLf & vbLf & "Para cambiar el tamaño de la imagen utiliza antes el programa AH-Editor" & vbLf & vbLf & "EvriRa va a reducir su tamaño al máximo que pueda.", MsgBoxStyle.Exclamation, "Evrira")

                ' Scale factor that brings the pixel count down to about 500,000 while keeping the
                ' aspect ratio. For example, 2000x1000 gives sqrt(2,000,000 / 500,000) = 2, so the
                ' result is 1000x500.
                araz = Math.Sqrt(imagen.Width * imagen.Height / 500000)

                ' Assigning the Single quotient to an Integer rounds it rather than truncating it.
                tamano = imagen.Width / araz
                tamano2 = imagen.Height / araz
                PictureBox3.Image = New Bitmap(tamano, tamano2)

                grafico = Graphics.FromImage(PictureBox3.Image)
                ventana = New Rectangle(0, 0, tamano, tamano2)
                grafico.DrawImage(imagen, ventana)
                grafico.Dispose()
                ' The file's own bitmap is released, so the file is no longer held open.
                imagen.Dispose()
                ' From here on imagen is the resized bitmap, so the pixel loop reads the reduced
                ' size.
                imagen = PictureBox3.Image
            Else
                ' No resize is needed, so PictureBox3 holds the very bitmap loaded from the file.
                PictureBox3.Image = imagen
            End If


            brillo = 0
            contraste = 0
            rojo = 0
            verde = 0
            azul = 0

            ' PictureBox5 shares the same bitmap object as PictureBox3, not a copy.
            PictureBox5.Image = PictureBox3.Image


            PictureBox1.Enabled = False
            PictureBox1.Visible = False
            PictureBox2.Enabled = False
            PictureBox2.Visible = False


            transparencia = False
            ' Both dimensions become empty, which clears any pattern left from the previous image.
            ReDim imagenpatron(-1, -1)
            Me.Refresh()
            carta1.Image = Nothing
            carta2.Image = Nothing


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

            Me.KeyPreview = True


            nci.Text = Str(0)
            ' Sized to the possibly resized image and indexed (x, y). It holds the working colors
            ' that the later steps overwrite with thread shades.
            ReDim imageninicial(imagen.Width - 1, imagen.Height - 1)

            Dim z As Integer
            z = 0
            For x = 0 To imagen.Width - 1
                For y = 0 To imagen.Height - 1
                    pixel = imagen.GetPixel(x, y)
                    falta = 255 - pixel.A

                    If falta < 0 Then falta = 0


                    ' Fairly opaque pixels are lightened toward white by the missing alpha,
                    ' clamped at 255. For example, A=200 and R=100 give falta=55 and R=155. The
                    ' result is always fully opaque.
                    If pixel.A > 192 Then

                        If falta + pixel.R > 255 Then
                            roja = 255
                        Else
                            roja = falta + pixel.R
                        End If

                        If falta + pixel.G > 255 Then
                            verdee = 255
                        Else
                            verdee = falta + pixel.G
                        End If

                        If falta + pixel.B > 255 Then
                            azull = 255
                        Else
                            azull = falta + pixel.B
                        End If

                        pixel = Color.FromArgb(255, roja, verdee, azull)
                    Else
                        ' Pixels with alpha 192 or less become a marker with alpha 0. They also
                        ' set transparencia, which decides the branch taken at the end.
                        transparencia = True
                        pixel = Color.FromArgb(0, 0, 0, 1)
                    End If
                    imageninicial(x, y) = pixel
                Next
            Next

            Barra.Maximum = PictureBox3.Image.Width - 1
            Label1.Text = "Leyendo colores imagen original..."
            StatusStrip1.Refresh()

            ' Color compares by value, so each distinct ARGB appears once. That includes the
            ' marker, if any pixel was transparent.
            distintos = imageninicial.Cast(Of Object).Distinct.ToArray

            fa.Text = 1
            Me.Text = "EvriRa Versión 3.0 Demo - " & nombreimagen
            Me.Refresh()


            chi.Checked = True


            Dim dmcf(446) As Color
            Dim dmcnf(446) As String

            ReDim colores(distintos.Count - 1)


            Dim imagenbase As Bitmap

            ' A separate copy is written with SetPixel. The displayed image only changes when this
            ' copy is assigned to the picture boxes further down.
            imagenbase = New Bitmap(PictureBox3.Image)

            Me.Cursor = Cursors.WaitCursor
            Dim numcolores As Integer
            numcolores = 447
            numhilos = 0
            Label1.Text = "Convirtiendo colores a DMC..."
            StatusStrip1.Refresh()

            For x = 0 To distintos.Count - 1
                colores(x) = distintos(x)
            Next


            Barra.Maximum = colores.Count - 1

            For x = 0 To colores.Count - 1
                Barra.Value = x

                ' Marker pixels are skipped so they never add a thread to dmcf.
                If colores(x).A = 0 Then Continue For

                For z = 0 To numcolores - 1
                    ' Sum of absolute R, G and B differences against each of the 447 thread
                    ' shades. numcolores, dif and dmc must all keep that same length.
                    dif(z) = Math.Abs(CInt(colores(x).R) - CInt(dmc(z).R)) + Math.Abs(CInt(colores(x).G) - CInt(dmc(z).G)) + Math.Abs(CInt(colores(x).B) - CInt(dmc(z).B))
                Next

                ' IndexOf returns the first position holding the minimum, so ties go to the lower
                ' thread index. For example, if dif(3) and dif(7) are both 10 and lowest, thread 3
                ' wins.
                masproximo = Array.IndexOf(dif.ToArray(), dif.Min())
                ' Each thread name is added once, so dmcf and dmcnf never hold more than 447
                ' entries. numhilos counts how many are filled.
                If Not dmcnf.Contains(dmcn(masproximo)) Then
                    dmcf(numhilos) = Color.FromArgb(dmc(masproximo).R, dmc(masproximo).G, dmc(masproximo).B)
                    dmcnf(numhilos) = dmcn(masproximo)
                    numhilos = numhilos + 1
                End If
            Next

            ' Every slot is set to Integer.MaxValue. The next loop fills only dif(0) to
            ' dif(numhilos-1), so the slots left over can never be the minimum. For example, with
            ' numhilos = 5, slots 5 to 446 stay at MaxValue.
            dif = (From iv In dif Select Integer.MaxValue).ToArray

            Barra.Value = 0
            Barra.Maximum = PictureBox3.Image.Width - 1
            Label1.Text = "Dibujando imagen base..."
            StatusStrip1.Refresh()

            For x = 0 To PictureBox3.Image.Width - 1
                Barra.Value = x
                For y = 0 To PictureBox3.Image.Height - 1
                    ' Marker pixels skip matching and are copied unchanged, so they stay
                    ' transparent in imagenbase.
                    If imageninicial(x, y).A <> 0 Then


                        ' Each pixel is compared only against the numhilos shades collected above
                        ' rather than all 447, which keeps the per-pixel cost down.
                        For z = 0 To numhilos - 1
                            dif(z) = Math.Abs(CInt(imageninicial(x, y).R) - CInt(dmcf(z).R)) + Math.Abs(CInt(imageninicial(x, y).G) - CInt(dmcf(z).G)) + Math.Abs(CInt(imageninicial(x, y).B) - CInt(dmcf(z).B))
                        Next
                        ' z is reused here as an index into dmcf. It selects the closest of the
                        ' collected threads, again taking the first one on a tie.
                        z = Array.IndexOf(dif.ToArray(), dif.Min())
                        ' The rebuilt color has alpha 255. imageninicial now holds only thread
                        ' shades and the marker.
                        pixel = Color.FromArgb(dmcf(z).R, dmcf(z).G, dmcf(z).B)
                        imagenbase.SetPixel(x, y, pixel)
                        imageninicial(x, y) = pixel

                    Else

                        pixel = imageninicial(x, y)
                        imagenbase.SetPixel(x, y, pixel)
                        imageninicial(x, y) = pixel

                    End If
                Next
            Next

            listahilos.Items.Clear()

            ' Image index x+1 is used for each thread's own icon. Index 0 is left for the threads
            ' greyed out below.
            For x = 0 To 446
                listahilos.Items.Add(dmcn(x))
                listahilos.Items(x).ImageIndex = x + 1
            Next


            ' The distinct colors are recomputed after remapping, so they now reflect the thread
            ' shades actually used.
            distintos = imageninicial.Cast(Of Object).Distinct.ToArray


            ' Every thread is relabelled and unchecked before usage is checked again.
            For x = 0 To 446
                listahilos.Items(x).Text = dmcn(x)
                listahilos.Items(x).ImageIndex = x + 1
                listahilos.Items(x).Checked = False
            Next

            For x = 0 To listahilos.Items.Count - 1
                ' A thread whose shade is not among the remapped pixels gets image index 0 and
                ' grey text.
                If Array.IndexOf(distintos, dmc(x)) < 0 Then
                    listahilos.Items(x).ImageIndex = 0
                    listahilos.Items(x).ForeColor = Color.LightGray
                End If
            Next

            For x = 0 To ListBox2.Items.Count - 1
                listahilos.Items.Item(Array.IndexOf(dmc, ListBox2.Items(x))).Checked = True
            Next

            Dim sinrepetir() As Object
            Dim coloresi() As Integer
            Dim orden() As Integer

            sinrepetir = imageninicial.Cast(Of Object).Distinct.ToArray

            ReDim coloresi(sinrepetir.Count - 1)
            For x = 0 To coloresi.Count - 1
                ' ToArgb packs alpha into the top byte, so every opaque color gives a negative
                ' Integer.
                coloresi(x) = sinrepetir(x).toargb
            Next

            ' The sort uses the signed ARGB value, in descending order. White (-1) therefore comes
            ' before black (-16777216), and the marker (+1) comes before every opaque color.
            orden = coloresi.OrderByDescending(Function(c) c).ToArray
            For x = 0 To orden.Count - 1
                ListBox1.Items.Add(Color.FromArgb(orden(x)))
            Next

            Dim grafico3 As Graphics

            ' The chart bitmap has a fixed height. At 7 pixels per swatch, 3150 pixels holds 450
            ' rows.
            carta1.Image = New Bitmap(34, 3150)
            grafico3 = Graphics.FromImage(carta1.Image)


            ' The control's height is fitted to the rows actually drawn. For example, 20 colors
            ' give 20 * 7 + 2 = 142.
            carta1.Height = ListBox1.Items.Count * 7 + 2


            For x = 0 To ListBox1.Items.Count - 1

                ' Each ListBox1 item is a Color. It fills a 33x7 band at row x*7, and two outlines
                ' one pixel apart are drawn over it.
                Using pincel As New SolidBrush(ListBox1.Items(x))
                    grafico3.FillRectangle(pincel, 0, x * 7, 33, 7)
                End Using
                grafico3.DrawRectangle(Pens.White, 0, x * 7, 32, 7)
                grafico3.DrawRectangle(Pens.Black, 1, x * 7 + 1, 32, 7)

            Next
            grafico3.Dispose()


            ' PictureBox1 and PictureBox3 both end up referencing imagenbase.
            PictureBox1.Image = imagenbase
            PictureBox1.Enabled = True
            PictureBox1.Visible = True


            ' PictureBox2, PictureBox4 and PictureBox6 share one blank bitmap of the same size as
            ' the base image.
            PictureBox2.Image = New Bitmap(imagenbase.Width, imagenbase.Height)
            PictureBox4.Image = PictureBox2.Image
            PictureBox6.Image = PictureBox2.Image
            PictureBox3.Image = imagenbase

            fa.Text = 1
            Barra.Value = 0

            ZoomToolStripMenuItem1.Enabled = True
            ToolStripMenuItem6.Enabled = True
            vs.Enabled = True
            hs.Enabled = True

            ajuste()

            ListBox2.Items.Clear()

            ' The load is complete from this point.
            chie = True

            ' When any pixel was transparent, patron(153) runs straight away. The thread list is
            ' then disabled, so the user cannot change which threads are chosen.
            If transparencia = True Then

                MsgBox("La imagen tiene transparencia. Para trabajar con imágenes con transparencia utilice AH-Editor. Se calculará el patrón con el máximo de colores", MsgBoxStyle.Information, "Evrira")

                patron(153)
                ToolStripMenuItem6.Enabled = False
                listahilos.Enabled = False

            Else
                listahilos.Enabled = True

            End If

        End If

    End Sub


End Class
