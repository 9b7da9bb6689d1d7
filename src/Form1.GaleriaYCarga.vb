' Loads a picture into the embroidery editor, snaps its colours to the thread palette held in
' `dmc`, and handles the menu, scroll, checkbox and colour-strip events of the main form.
' Form1_Load fills the parallel `dmc` colours and `dmcn` names arrays and builds one tinted icon
' per thread in `hilos`, and the other methods look threads up by that same index. abririmagen2
' flattens the gallery picture into `imageninicial`, quantizes it, draws the base image and the
' carta1 strip, and resets the form to a state with no pattern, while activar1 turns the pattern
' controls back on. The transparencia flag set during loading also blocks the carta2 click
' handler.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the picture selected in Form4.p2 as the new base image. It resets the colour
    ''' adjustments and the pattern controls, flattens alpha into `imageninicial`, snaps each colour
    ''' to its nearest `dmc` thread, and redraws PictureBox1 and the carta1 strip. Nothing from a
    ''' previous pattern survives, because imagenpatron is emptied and both list boxes are cleared.
    ''' </summary>
    Sub abririmagen2()
        chie = False
        Dim nombre As String
        Dim t As Integer
        Dim i, f As Integer
        nombre = "Imagen de la Galería"
        Me.Refresh()
        'Escogemos la imagen que estaba seleccionada
        PictureBox3.Image = Form4.p2.Image
        Dim b1 As Bitmap
        b1 = New Bitmap(PictureBox3.Image)
        'Borramos las variables de brillo, contraste y color para que comiencen con 0
        brillo = 0
        contraste = 0
        rojo = 0
        verde = 0
        azul = 0

        PictureBox5.Image = PictureBox3.Image
        'La imagen del patrón esperará a tener más colores
        PictureBox1.Enabled = False
        PictureBox1.Visible = False
        PictureBox2.Enabled = False
        PictureBox2.Visible = False
        ' ReDim to (-1,-1) leaves imagenpatron as an empty two-dimensional array, so it holds no
        ' cells until a new pattern is built.
        ReDim imagenpatron(-1, -1)
        transparencia = False
        Me.Refresh()
        'Vaciamos todas las opciones de la carta de colores y la imagen del patrón
        PictureBox8.Enabled = False
        PictureBox9.Enabled = False
        CrearBordado.Enabled = False
        PictureBox11.Enabled = False
        PictureBox12.Enabled = False
        PictureBox9.Visible = False
        PictureBox10.Visible = False
        PictureBox11.Visible = False
        PictureBox12.Visible = False
        'Ponemos las imágenes en el centro
        'Desactivamos las barras de desplazamiento
        PictureBox1.Dock = DockStyle.None
        PictureBox2.Dock = DockStyle.None

        vs1.Enabled = False
        hs1.Enabled = False
        ToolStripMenuItem17.Enabled = False
        ColorDeTelaToolStripMenuItem.Enabled = False
        'Largo y ancho del nuevo bordado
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
        'Marcamos los hilos que se usan en la carta DMC
        'Previamente vaciamos la lista
        listahilos.CheckBoxes = True
        PictureBox16.Visible = False
        ToolStripMenuItem3.Enabled = True
        PictureBox1.Cursor = Cursors.Hand
        'Activamos que se use la carta DMC, medidas en mm 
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
        nci.Text = Str(0)
        ' imageninicial is sized from b1, the copy of the gallery picture, and holds one colour
        ' per pixel, indexed (x, y).
        ReDim imageninicial(b1.Width - 1, b1.Height - 1)
        For i = 0 To b1.Width - 1
            For j = 0 To b1.Height - 1
                Dim c As Color = b1.GetPixel(i, j)
                t = 255 - c.A
                If t < 0 Then
                    t = 0
                End If
                ' Pixels with alpha above 192 become opaque by adding the missing opacity to each
                ' channel, which lightens them toward white, with a clamp at 255. For example,
                ' A=200 and R=100 give t=55 and R=155, and R=230 would give 285, clamped to 255.
                ' Any pixel at 192 or below marks the whole image as transparent and is stored as
                ' the marker colour (0,0,0,1) with alpha 0.
                If c.A > 192 Then
                    Dim r, g, b As Integer
                    If t + c.R > 255 Then
                        r = 255
                    Else
                        r = t + c.R
                    End If
                    If t + c.G > 255 Then
                        g = 255
                    Else
                        g = t + c.G
                    End If
                    If t + c.B > 255 Then
                        b = 255
                    Else
                        b = t + c.B
                    End If
                    c = Color.FromArgb(255, r, g, b)
                Else
                    transparencia = True
                    c = Color.FromArgb(0, 0, 0, 1)
                End If
                imageninicial(i, j) = c
            Next j
        Next i

        ' The progress bar maximum is reset for each phase: the image width for reading, the
        ' number of distinct colours for conversion, and the width again for drawing.
        Barra.Maximum = PictureBox3.Image.Width - 1
        Label1.Text = "Leyendo colores imagen original..."
        StatusStrip1.Refresh()
        'Añadimos los codigos dmc a la imagen inicial
        Dim lista() As Object = imageninicial.Cast(Of Object).Distinct.ToArray
        fa.Text = CStr(1)
        Me.Text = "EvriRa Versión 3.0 Demo - " & nombre
        Me.Refresh()
        chi.Checked = True
        ' dmcf and dmcnf hold the reduced palette and are sized for all 447 threads, and dif holds
        ' one distance per thread.
        Dim dmcf(446) As Color
        Dim dmcnf(446) As String
        Dim dif(446) As Integer
        Dim colores(lista.Count - 1) As Color
        Dim refe As Bitmap
        refe = New Bitmap(PictureBox3.Image)

        Me.Cursor = Cursors.WaitCursor

        Dim numcolores, numhilos As Integer
        numcolores = 447
        numhilos = 0
        Label1.Text = "Convirtiendo colores a DMC..."
        StatusStrip1.Refresh()
        For d = 0 To lista.Count - 1
            colores(d) = lista(d)
        Next d
        Barra.Maximum = colores.Count - 1
        For d = 0 To colores.Count - 1
            Barra.Value = d
            ' Transparent colours get no thread here and are copied unchanged in the drawing pass.
            If colores(d).A = 0 Then
                Continue For
            End If
            For i = 0 To numcolores - 1
                ' The distance is the sum of the absolute channel differences. For example, colour
                ' (100,150,200) against thread (110,140,200) scores 10+10+0 = 20.
                dif(i) = Math.Abs(CInt(colores(d).R) - CInt(dmc(i).R)) + Math.Abs(CInt(colores(d).G) - CInt(dmc(i).G)) + Math.Abs(CInt(colores(d).B) - CInt(dmc(i).B))
            Next i
            'Buscamos el índice del más próximo
            i = Array.IndexOf(dif.ToArray, dif.Min)
            ' Each thread enters the reduced palette once. numhilos counts its entries, and dmcf and
            ' dmcnf stay parallel by index.
            If dmcnf.Contains(dmcn(i)) = False Then
                ' Alpha comes from the source colour, which is 255 here because transparent
                ' colours were skipped.
                dmcf(numhilos) = Color.FromArgb(colores(d).A, dmc(i).R, dmc(i).G, dmc(i).B)
                dmcnf(numhilos) = dmcn(i)
                numhilos += 1
            End If
        Next d
        ' Every distance is reset to Integer.MaxValue because the next pass fills only the first
        ' numhilos slots. Stale values from the 447-thread search in the other slots could
        ' otherwise be the minimum and select an empty dmcf entry.
        dif = (From z In dif Select Integer.MaxValue).ToArray

        Barra.Value = 0
        Barra.Maximum = PictureBox3.Image.Width - 1
        Label1.Text = "Dibujando imagen base..."
        StatusStrip1.Refresh()
        For i = 0 To PictureBox3.Image.Width - 1
            Barra.Value = i

            For j = 0 To PictureBox3.Image.Height - 1
                'Convertimos el color
                If imageninicial(i, j).A = 0 Then
                    Dim d2 As Color = imageninicial(i, j)
                    refe.SetPixel(i, j, d2)
                    imageninicial(i, j) = d2
                    Continue For
                End If
                ' Second pass: every opaque pixel is redrawn with the nearest colour of the
                ' reduced palette of numhilos threads, so the base image only uses threads found above.
                For f = 0 To numhilos - 1
                    dif(f) = Math.Abs(CInt(imageninicial(i, j).R) - CInt(dmcf(f).R)) + Math.Abs(CInt(imageninicial(i, j).G) - CInt(dmcf(f).G)) + Math.Abs(CInt(imageninicial(i, j).B) - CInt(dmcf(f).B))
                Next f
                'Buscamos el índice del más próximo
                f = Array.IndexOf(dif.ToArray, dif.Min)
                Dim d As Color = Color.FromArgb(dmcf(f).A, dmcf(f).R, dmcf(f).G, dmcf(f).B)
                refe.SetPixel(i, j, d)
                imageninicial(i, j) = d
            Next j
        Next i

        'Añadimos los hilos a la lista del visor
        listahilos.Items.Clear()
        ' ImageIndex is offset by one, so thread i shows icon i+1 of `hilos`, and index 0 is given
        ' below to threads missing from the image.
        For i = 0 To 446
            listahilos.Items.Add(dmcn(i))
            listahilos.Items(i).ImageIndex = i + 1
        Next i

        'Ahora eliminamos los hilos que no estén en la lista
        'Primero marcamos los que se usan y borramos los que no
        Dim hilostodos() As Object = imageninicial.Cast(Of Object).Distinct.ToArray
        For i = 0 To 446
            listahilos.Items(i).Text = dmcn(i)
            listahilos.Items(i).ImageIndex = i + 1
            listahilos.Items(i).Checked = False
        Next i
        For i = 0 To listahilos.Items.Count - 1
            If Array.IndexOf(hilostodos, dmc(i)) < 0 Then
                listahilos.Items(i).ImageIndex = 0
                listahilos.Items(i).ForeColor = Color.LightGray
            End If
        Next i

        For i = 0 To ListBox2.Items.Count - 1
            listahilos.Items(Array.IndexOf(dmc, ListBox2.Items(i))).Checked = True
        Next i

        'Obtenemos los colores más frecuentes
        Dim sinrepetir() As Object = imageninicial.Cast(Of Object).Distinct.ToArray
        Dim coloresi(sinrepetir.Count - 1) As Integer
        For i = 0 To coloresi.Count - 1
            coloresi(i) = sinrepetir(i).toargb
        Next i

        Dim orden() As Integer = (From m In coloresi Select m Order By m Descending).ToArray
        For i = 0 To orden.Count - 1
            ListBox1.Items.Add(Color.FromArgb(orden(i)))
        Next i

        ' carta1 draws one 7-pixel row per colour into a fixed 34 by 3150 bitmap, which has room
        ' for 450 rows. The control height is set to rows × 7 + 2, so only the used rows show.
        carta1.Image = New Bitmap(34, 3150)
        Dim gra As Graphics = Graphics.FromImage(carta1.Image)
        carta1.Height = ListBox1.Items.Count * 7 + 2
        For i = 0 To ListBox1.Items.Count - 1
            Using pincel As New SolidBrush(ListBox1.Items(i))
                gra.FillRectangle(pincel, 0, i * 7, 33, 7)
            End Using
            ' The white and black outlines, offset by one pixel, give each swatch a two-tone
            ' border.
            gra.DrawRectangle(Pens.White, 0, i * 7, 32, 7)
            gra.DrawRectangle(Pens.Black, 1, i * 7 + 1, 32, 7)
        Next i
        gra.Dispose()

        'Ponemos la imagen cuantificada en PictureBox3
        PictureBox1.Image = refe
        PictureBox1.Enabled = True
        PictureBox1.Visible = True
        ' PictureBox2, PictureBox4 and PictureBox6 receive the same blank bitmap instance, sized
        ' like the base image, so anything drawn into it shows in all three.
        PictureBox2.Image = New Bitmap(refe.Width, refe.Height)
        PictureBox4.Image = PictureBox2.Image
        PictureBox6.Image = PictureBox2.Image
        PictureBox3.Image = refe
        fa.Text = CStr(1)
        Barra.Value = 0
        ZoomToolStripMenuItem1.Enabled = True
        ToolStripMenuItem6.Enabled = True
        vs.Enabled = True
        hs.Enabled = True
        ajuste()
        ListBox2.Items.Clear()
        ' chie stays False for the whole load and is set back to True only after all the drawing
        ' is done.
        chie = True
        ' An image with any transparent pixel goes straight to patron(153) with the thread list
        ' and ToolStripMenuItem6 disabled. Otherwise the user can pick threads in listahilos.
        If transparencia = True Then
            patron(153)
            ToolStripMenuItem6.Enabled = False
            listahilos.Enabled = False
        Else
            listahilos.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Enables the controls that apply once a pattern image exists: the pattern view, the text,
    ''' logo, date and prefix checkboxes, the save items and Panel10. ToolStripMenuItem17,
    ''' ColorDeTelaToolStripMenuItem and ElBordadoToolStripMenuItem stay off, and the
    ''' ToolStripMenuItem23 to 29 checks return to the same defaults abririmagen2 sets.
    ''' </summary>
    Sub activar1()
        Me.Refresh()
        PictureBox9.Enabled = False
        CrearBordado.Enabled = False
        PictureBox9.Visible = False
        PictureBox10.Visible = False
        ToolStripMenuItem17.Enabled = False
        ColorDeTelaToolStripMenuItem.Enabled = False
        'Largo y ancho del nuevo bordado
        VScrollBar1.Enabled = False
        HScrollBar1.Enabled = False
        ToolStripMenuItem22.Enabled = True
        GuardarToolStripMenuItem.Enabled = True
        PictureBox2.Enabled = True
        PictureBox2.Visible = True
        PictureBox11.Enabled = True
        PictureBox11.Visible = True
        PictureBox12.Enabled = True
        PictureBox12.Visible = True
        PictureBox16.Visible = True
        tracv.Enabled = True
        trac.Enabled = True

        Label7.Enabled = True
        Label5.Enabled = True
        Label4.Enabled = True
        CheckBox1.Enabled = True
        CheckBox2.Enabled = True
        CheckBox3.Enabled = True
        CheckBox4.Enabled = True
        CheckBox5.Enabled = True
        CheckBox6.Enabled = True
        Panel10.Enabled = True
        carta2.Cursor = Cursors.Hand
        ElBordadoToolStripMenuItem.Enabled = False
        ToolStripMenuItem23.Checked = True
        ToolStripMenuItem24.Checked = True
        ToolStripMenuItem25.Checked = True
        ToolStripMenuItem29.Checked = False
    End Sub

    ''' <summary>
    ''' Builds the 447-entry thread tables and icons when the form loads. dmc and dmcn are filled
    ''' from the same index of four list boxes, so position i names and colours one thread
    ''' everywhere else in the form.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For i = 0 To 446
            dmc(i) = Color.FromArgb(listadmcr.Items(i), listadmcg.Items(i), listadmcb.Items(i))
            dmcn(i) = listadmcn.Items(i)
        Next i
        Dim b1, b2 As Bitmap
        ' b1 is reused for every thread. This works because the tinted pixels are the same set
        ' each time and are all rewritten; the image list gets a copy of it per thread.
        b2 = New Bitmap(PictureBox15.Image)
        b1 = New Bitmap(PictureBox15.Image)
        For i = 0 To 446
            ' The loops cover a 48 by 29 pixel area, so the image in PictureBox15 must be at least
            ' that size.
            For j = 0 To 47
                For ch = 0 To 28
                    Dim c As Color = b2.GetPixel(j, ch)
                    ' Only grey pixels that have some opacity and a non-zero level are tinted. The
                    ' thread colour is shifted by the grey level minus 200, which keeps the
                    ' template's shading. For example, with thread (50,100,150), grey 230 becomes
                    ' (80,130,180), and grey 120 becomes (0,20,70) after red is clamped up from
                    ' -30.
                    If c.R = c.G And c.R = c.B And c.G = c.B And c.A > 30 And c.R <> 0 And c.G <> 0 And c.B <> 0 Then
                        Dim r, g, b As Integer
                        r = c.R - 200 + dmc(i).R
                        g = c.G - 200 + dmc(i).G
                        b = c.B - 200 + dmc(i).B
                        If r < 0 Then
                            r = 0
                        End If
                        If r > 255 Then
                            r = 255
                        End If
                        If g < 0 Then
                            g = 0
                        End If
                        If g > 255 Then
                            g = 255
                        End If
                        If b < 0 Then
                            b = 0
                        End If
                        If b > 255 Then
                            b = 255
                        End If
                        b1.SetPixel(j, ch, Color.FromArgb(r, g, b))
                    Else
                        ' Fully transparent pixels and the exact colour (30,24,24) are left as b1
                        ' already has them, and every other pixel is copied from the untouched
                        ' template b2.
                        If c.A = 0 Then
                            Continue For
                        End If
                        If c.R = 30 And c.G = 24 And c.B = 24 Then
                            Continue For
                        End If
                        b1.SetPixel(j, ch, c)
                    End If
                Next ch
            Next j
            hilos.Images.Add(New Bitmap(b1))
        Next i
        Me.Text = "EvriRa Versión 3.0 Demo"
        'Añadimos los hilos a la lista del visor
        For i = 0 To 446
            listahilos.Items.Add(dmcn(i))
            listahilos.Items(i).ImageIndex = i + 1
        Next i

        'Establecemos el tamaño de la ventana inicial
        Dim t As Rectangle = My.Computer.Screen.Bounds
        If t.Width >= 800 And My.Computer.Screen.Bounds.Height >= 600 Then
            Me.Width = 800
            Me.Height = 600
        Else
            Me.Width = 640
            Me.Height = 480
        End If
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Shows the licence text in an information box.
    ''' </summary>
    Private Sub lic()
        MsgBox("EvriRa versión 3.0 Demo" & vbLf & vbLf & "La versión completa se puede adquirir en www.bordados.example" & vbLf & vbLf & "©EvriRa 2015", vbInformation + vbOKOnly, "Licencia")
    End Sub

    ''' <summary>
    ''' The base image moves to X = hs.Value. The pattern view and its scrollbar hs1 follow only
    ''' while PictureBox2 is enabled, which keeps both views aligned.
    ''' </summary>
    Private Sub hs_Scroll_1(sender As Object, e As ScrollEventArgs) Handles hs.Scroll
        PictureBox1.Location = New Point(hs.Value, PictureBox1.Location.Y)
        If PictureBox2.Enabled Then
            PictureBox2.Location = New Point(hs.Value, PictureBox2.Location.Y)
            hs1.Value = hs.Value
        End If
    End Sub

    ''' <summary>
    ''' On Error sends any exception raised inside abririmagen to the message, which appends
    ''' Err.Description, and then restores the arrow cursor.
    ''' </summary>
    Private Sub AbrirImagenToolStripMenuItem2_Click1(sender As Object, e As EventArgs) Handles AbrirImagenToolStripMenuItem2.Click
        On Error GoTo parar
        abririmagen()
        Exit Sub
parar:
        MsgBox("Parece que hay algún problema con la imagen." & vbLf & vbLf & "Si el error persiste, contacte con nosotros:" & vbLf & "www.bordados.example" & vbLf & "contacto@bordados.example" & vbLf & vbLf & Err.Description, MsgBoxStyle.Critical, "Error")
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Choosing the item while it is already checked does nothing. Otherwise fit mode is checked,
    ''' real size is unchecked and ajuste redraws.
    ''' </summary>
    Private Sub AjustarAMarcoToolStripMenuItem2_Click1(sender As Object, e As EventArgs) Handles AjustarAMarcoToolStripMenuItem2.Click

        If AjustarAMarcoToolStripMenuItem2.Checked = False Then
            AjustarAMarcoToolStripMenuItem2.Checked = True
            TamañoRealToolStripMenuItem3.Checked = False
            ajuste()
            Label1.Text = "Terminado"
            Timer1.Start()
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' fa.Text holds the current zoom factor x. The step aims at factor 10 but at most doubles per
    ''' click, and the base image is never enlarged past 18,000,000 pixels. For example, x=1 on a
    ''' 3000 by 2000 image gives a step of 10, which is cut to 2. Since 6,000,000 × 4 exceeds the
    ''' cap, the step becomes sqrt(3), about 1.73. At x=10 the step is 1 and nothing happens.
    ''' </summary>
    Private Sub AumentarZoomToolStripMenuItem1_Click1(sender As Object, e As EventArgs) Handles AumentarZoomToolStripMenuItem1.Click
        Dim x As Double
        Dim paso As Double

        x = fa.Text
        paso = 10 / x
        If paso = 1 Then
            Exit Sub
        Else
            If paso > 2 Then
                paso = 2
            Else
                paso = 10 / x
            End If
            ' When the current size already equals the cap exactly, no zoom is applied.
            If CInt(PictureBox3.Image.Width * PictureBox3.Image.Height * x ^ 2) = 18000000 Then
                Exit Sub
            Else
                If PictureBox3.Image.Width * PictureBox3.Image.Height * (paso * x) ^ 2 > 18000000 Then
                    paso = Math.Sqrt(18000000 / PictureBox3.Image.Width / PictureBox3.Image.Height) / x
                End If
                zoom3("Ampliando la imagen base...", PictureBox3, PictureBox1, paso, Panel1, hs, vs, -1, -1)

                ' The pattern view is zoomed only while it is enabled, and with a step of 1
                ' instead of paso.
                If PictureBox2.Enabled Then
                    zoom3("Ampliando la imagen del patrón...", PictureBox4, PictureBox2, 1, Panel2, hs1, vs1, -1, -1)
                End If

            End If

            AjustarAMarcoToolStripMenuItem2.Checked = False
            TamañoRealToolStripMenuItem3.Checked = False
            Label1.Text = "Terminado"
            Timer1.Start()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Clicking a carta2 swatch removes that colour from ListBox2, unchecks its thread in
    ''' listahilos and rebuilds the pattern through patronp. The click is ignored for transparent
    ''' images and acts only while at least three colours are listed, so at least two remain.
    ''' </summary>
    Private Sub carta2_MouseDown1(sender As Object, e As MouseEventArgs) Handles carta2.MouseDown
        If transparencia = True Then
            Exit Sub
        End If
        Dim g As Graphics
        If ListBox2.Items.Count > 2 Then
            ' Each row is 7 pixels tall, so Int(e.Y / 7) is the row index, and e.Y = 20 gives row
            ' 2. Clicks below the last row are ignored.
            If Int(e.Y / 7) > ListBox2.Items.Count - 1 Then
                Exit Sub
            End If
            chie = False
            ' The new bitmap is sized for one row fewer than before, which matches the list after
            ' RemoveAt.
            carta2.Image = New Bitmap(34, (ListBox2.Items.Count - 1) * 7 + 2)
            g = Graphics.FromImage(carta2.Image)
            For i = 0 To 446
                ' The thread is found by comparing the clicked colour with the `dmc` colour named
                ' by each listahilos item's text, and the first match is unchecked.
                If CType(ListBox2.Items(Int(e.Y / 7)), Color) = dmc(Array.IndexOf(dmcn, listahilos.Items(i).Text)) Then
                    listahilos.Items(i).Checked = False
                    Exit For
                End If
            Next i
            ListBox2.Items.RemoveAt(Int(e.Y / 7))
            For i = 0 To ListBox2.Items.Count - 1
                Using pincel As New SolidBrush(ListBox2.Items(i))
                    g.FillRectangle(pincel, 0, i * 7, 33, 7)
                End Using
                g.DrawRectangle(Pens.White, 0, i * 7, 32, 7)
                g.DrawRectangle(Pens.Black, 1, i * 7 + 1, 32, 7)
            Next i
            g.Dispose()
            carta2.Height = ListBox2.Items.Count * 7 + 2
            patronp()
        End If
    End Sub

    ''' <summary>
    ''' Checking the box opens the font dialog. texto1 is enabled even if the dialog is cancelled,
    ''' and in that case it keeps its previous font.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged1(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            If FontDialog1.ShowDialog() = DialogResult.OK Then
                texto1.Font = FontDialog1.Font
            End If
            texto1.Enabled = True
            texto1.Focus()
        Else
            texto1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rule as CheckBox1, applied to texto2.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged1(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            If FontDialog1.ShowDialog() = DialogResult.OK Then
                texto2.Font = FontDialog1.Font
            End If
            texto2.Enabled = True
            texto2.Focus()
        Else
            texto2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rule as CheckBox1, applied to texto3.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged1(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            If FontDialog1.ShowDialog() = DialogResult.OK Then
                texto3.Font = FontDialog1.Font
            End If
            texto3.Enabled = True
            texto3.Focus()
        Else
            texto3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checking the box asks for a logo file, shows it in PictureBox6 and draws a thumbnail into
    ''' PictureBox8 whose longer side is 30 pixels. For example, 300 by 150 gives 30 by 15, and
    ''' assigning the Double ratio to an Integer rounds it to a whole pixel.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            If Abrir.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Me.Refresh()
                PictureBox8.Enabled = True
                PictureBox6.Image = Image.FromFile(Abrir.FileName)
                Dim i1 As Bitmap
                Dim g As Graphics

                Dim b1 As New Bitmap(Me.PictureBox6.Image)
                Dim w, h As Integer
                If b1.Width > b1.Height Then
                    w = 30
                    h = 30 * b1.Height / b1.Width
                Else
                    w = 30 * b1.Width / b1.Height
                    h = 30
                End If
                i1 = New Bitmap(w, h)

                PictureBox8.Image = i1
                g = Graphics.FromImage(PictureBox8.Image)
                ' The branch follows the thumbnail's shape, so a square image takes the second
                ' branch and is drawn at 30 by 30.
                If PictureBox8.Image.Width > PictureBox8.Image.Height Then
                    g.DrawImage(b1, 0, 0, 30, CSng(30 * b1.Height / b1.Width))
                Else
                    g.DrawImage(b1, 0, 0, CSng(30 * b1.Width / b1.Height), 30)
                End If
            Else
                Me.Cursor = Cursors.Arrow
                ' Unchecking here fires this handler again, which runs the hide branch and
                ' leaves the logo hidden.
                CheckBox4.Checked = False
                Exit Sub
            End If
            PictureBox8.Visible = True
        Else
            PictureBox8.Enabled = False
            PictureBox8.Visible = False
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' The date picker can be used only while CheckBox5 is checked.
    ''' </summary>
    Private Sub CheckBox5_CheckedChanged1(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked = True Then
            DateTimePicker1.Enabled = True
        Else
            DateTimePicker1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checking the box clears the prefix so the user can type one. Unchecking restores AH-, which
    ''' the save handler uses as the start of the file name.
    ''' </summary>
    Private Sub CheckBox6_CheckedChanged1(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then
            prefijo.Enabled = True
            prefijo.Text = ""
            prefijo.Focus()
        Else
            prefijo.Enabled = False
            prefijo.Text = "AH-"
        End If
    End Sub

    ''' <summary>
    ''' Saves the image in PictureBox9 under the chosen name plus Bordado.png. If that path exists
    ''' and equals the file opened through Abrir, saving is refused so the opened file is not
    ''' overwritten, and Dir supplies just its file name for the message.
    ''' </summary>
    Private Sub ElBordadoToolStripMenuItem_Click1(sender As Object, e As EventArgs) Handles ElBordadoToolStripMenuItem.Click
        guardar.CheckPathExists = True
        guardar.FileName = prefijo.Text
        guardar.OverwritePrompt = True
        guardar.Title = "Guardar el bordado. Escriba un prefijo para todos los archivos"
        If guardar.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Refresh()
            Label1.Text = "Guardando bordado..."
            StatusStrip1.Refresh()
            If My.Computer.FileSystem.FileExists(Abrir.FileName) And Abrir.FileName = guardar.FileName & "Bordado.png" Then
                MsgBox("No se puede guardar el archivo '" & Dir(Abrir.FileName) & "'. El archivo que tiene abierto '" & Dir(Abrir.FileName) & "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            Else
                PictureBox9.Image.Save(guardar.FileName & "Bordado.png", System.Drawing.Imaging.ImageFormat.Png)
            End If

        End If
        Label1.Text = "Terminado"
        StatusStrip1.Refresh()
        Timer1.Start()
    End Sub
End Class
