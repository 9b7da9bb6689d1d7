' Reduces the colour grid imageninicial to a palette of n colours and builds every pattern view
' from the result. The palette comes from the image's own distinct colours: all of them when they
' fit, otherwise an even sample taken after sorting by alpha. Each pixel takes the nearest palette
' entry, and the result is stored in the form-level imagenpatron array and in a bitmap. That array
' then drives the thread list, the colour strip, the first chart sheet and its thumbnail grid. The
' chart, thumbnail and trac/tracv sheet selectors share numfilas and numcolumnas, which come from
' the chosen cell scale, and the method finishes showing sheet 1.1.
Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' n sizes the palette arrays and indexes distancias, which has 447 slots, so n runs from 1 to
    ''' 447.
    ''' </summary>
    Private Sub patron(ByVal n As Integer)
        ' Repaints the form before the long per-pixel loop starts.
        Me.Refresh()
        ' The palette is kept as parallel arrays: alpha, red, green, blue and thread name share
        ' one index, so all five are written together.
        Dim pat(n - 1) As Integer
        Dim patr(n - 1) As Integer
        Dim patg(n - 1) As Integer
        Dim patb(n - 1) As Integer
        Dim paten(n - 1) As String
        Dim i As Integer
        Dim ix As Integer


        Dim tempbmp As Bitmap
        Dim patronbmp As Bitmap
        Dim ima() As Object
        ' tempbmp only supplies the width and height for the loops, while patronbmp is a separate
        ' copy that receives the reduced pixels.
        tempbmp = New Bitmap(PictureBox3.Image)
        patronbmp = New Bitmap(PictureBox3.Image)
        Dim distancias(446) As Integer
        ' ListBox2 is emptied here and refilled later with the colours the pattern actually uses.
        ListBox2.Items.Clear()
        PictureBox2.Enabled = True
        Me.Cursor = Cursors.WaitCursor
        'partimos del patron un burdo que contiene todos los hilos
        ima = imageninicial.Cast(Of Object).Distinct.ToArray
        Dim numcolores As Integer = ima.Count
        ' With enough slots, every distinct colour becomes a palette entry, and slots from
        ' numcolores to n - 1 keep their default zero values.
        If n >= numcolores Then
            For i = 0 To numcolores - 1
                pat(i) = ima(i).a
                patr(i) = ima(i).r
                patg(i) = ima(i).g
                patb(i) = ima(i).b
                If ima(i).a <> 0 Then
                    ' The name is found by locating the opaque RGB colour in dmc and reading dmcn
                    ' at the same index, so dmcn must stay parallel to dmc.
                    paten(i) = dmcn(Array.IndexOf(Of Color)(dmc, Color.FromArgb(ima(i).r, ima(i).g, ima(i).b)))
                Else
                    paten(i) = "Transp"
                End If
            Next
        Else
            'ordena de mayor a fuerza de saturacion (0 permanece intacto)
            Dim imar() As Object
            ' OrderByDescending is stable, so colours with equal alpha keep their Distinct order
            ' and fully transparent ones sink to the end.
            imar = ima.OrderByDescending(Function(c) c.a).ToArray
            ' The first and last sorted colours are always kept, in slots 0 and n - 1; the loop
            ' below fills only the slots between them.
            pat(0) = imar(0).a
            patr(0) = imar(0).r
            patg(0) = imar(0).g
            patb(0) = imar(0).b
            If imar(0).a <> 0 Then
                paten(0) = dmcn(Array.IndexOf(Of Color)(dmc, Color.FromArgb(imar(0).r, imar(0).g, imar(0).b)))
            Else
                paten(0) = "Transp"
            End If
            pat(n - 1) = imar(numcolores - 1).a
            patr(n - 1) = imar(numcolores - 1).r
            patg(n - 1) = imar(numcolores - 1).g
            patb(n - 1) = imar(numcolores - 1).b
            If imar(numcolores - 1).a <> 0 Then
                paten(n - 1) = dmcn(Array.IndexOf(Of Color)(dmc, Color.FromArgb(imar(numcolores - 1).r, imar(numcolores - 1).g, imar(numcolores - 1).b)))
            Else
                paten(n - 1) = "Transp"
            End If
            For i = 1 To n - 2
                ' The quotient is floating point and is rounded when used as an index. For
                ' numcolores = 10 and n = 4, slot 1 takes imar(3) (from 3.33) and slot 2 takes
                ' imar(7) (from 6.67). Because n < numcolores here, the index stays within imar.
                pat(i) = imar(i * numcolores / (n - 1)).a
                patr(i) = imar(i * numcolores / (n - 1)).r
                patg(i) = imar(i * numcolores / (n - 1)).g
                patb(i) = imar(i * numcolores / (n - 1)).b
                If imar(i * numcolores / (n - 1)).a <> 0 Then
                    paten(i) = dmcn(Array.IndexOf(Of Color)(dmc, Color.FromArgb(imar(i * numcolores / (n - 1)).r, imar(i * numcolores / (n - 1)).g, imar(i * numcolores / (n - 1)).b)))
                Else
                    paten(i) = "Transp"
                End If
            Next
        End If
        Barra.Minimum = 0
        Barra.Value = 0
        ' Every slot is set to Integer.MaxValue, so slots at n and above are never refilled and
        ' never win the minimum search.
        distancias = (From d In distancias Select Integer.MaxValue).ToArray
        Barra.Value = 0
        ' The progress bar advances once per column, so its maximum is the last column index.
        Barra.Maximum = tempbmp.Width - 1
        Label1.Text = "Dibujando imagen del patrón..."
        StatusStrip1.Refresh()
        ' imagenpatron is form-level state, resized to the image and then filled pixel by pixel
        ' below.
        ReDim imagenpatron(tempbmp.Width - 1, tempbmp.Height - 1)
        For ppi = 0 To tempbmp.Width - 1
            Barra.Value = ppi
            For ppj = 0 To tempbmp.Height - 1
                For ix = 0 To n - 1
                    ' The distance is the sum of absolute differences over A, R, G and B. For
                    ' example, pixel (255,200,10,10) against entry (255,190,20,10) scores
                    ' 0+10+10+0 = 20.
                    distancias(ix) = Math.Abs(imageninicial(ppi, ppj).A - pat(ix)) + Math.Abs(imageninicial(ppi, ppj).R - patr(ix)) + Math.Abs(imageninicial(ppi, ppj).G - patg(ix)) + _
                    Math.Abs(imageninicial(ppi, ppj).B - patb(ix))
                Next
                ' IndexOf returns the first slot holding the minimum, so on a tie the lower
                ' palette slot wins.
                ix = Array.IndexOf(distancias, distancias.Min)
                imagenpatron(ppi, ppj) = Color.FromArgb(pat(ix), patr(ix), patg(ix), patb(ix))
                patronbmp.SetPixel(ppi, ppj, imagenpatron(ppi, ppj))
            Next
        Next
        ' All four picture boxes share one Bitmap instance.
        PictureBox2.Image = patronbmp
        PictureBox4.Image = patronbmp
        PictureBox6.Image = patronbmp
        PictureBox16.Image = patronbmp
        CartaDMCToolStripMenuItem.Checked = True
        ToolStripMenuItem4.Checked = True
        ToolStripMenuItem5.Checked = False
        PorIntensidadToolStripMenuItem.Checked = False
        ToolStripMenuItem28.Checked = False
        listahilos.Items.Clear()
        ' Lists all 447 entries of dmcn using image index i + 1, because index 0 is set below for
        ' threads the source image lacks.
        For i = 0 To 446
            listahilos.Items.Add(dmcn(i))
            listahilos.Items(i).ImageIndex = i + 1
        Next
        ima = imageninicial.Cast(Of Object).Distinct.ToArray
        For i = 0 To listahilos.Items.Count - 1
            ' Threads whose dmc colour is not among the source image's distinct colours are greyed
            ' and lose their swatch icon.
            If Array.IndexOf(ima, dmc(i)) < 0 Then
                listahilos.Items(i).ImageIndex = 0
                listahilos.Items(i).ForeColor = Color.LightGray
            End If
        Next
        For i = 0 To ListBox2.Items.Count - 1
            listahilos.Items(Array.IndexOf(dmc, ListBox2.Items(i))).Checked = True
        Next
        Dim iml() As Object
        iml = imagenpatron.Cast(Of Object).Distinct.ToArray
        For ixi As Integer = 0 To 446
            listahilos.Items(ixi).Checked = False
        Next
        ' chie stays False while the check marks are rewritten and becomes True once they are
        ' done.
        chie = False
        For i = 0 To iml.Count - 1
            For ie As Integer = 0 To 446
                ' Each distinct pattern colour is matched against the items by name through dmcn
                ' and dmc. The first match is checked and the colour is inserted at the top of
                ' ListBox2, so the list ends in reverse order of discovery. Colours with no
                ' matching item are not added.
                If CType(iml(i), Color) = dmc(Array.IndexOf(dmcn, listahilos.Items(ie).Text)) Then
                    listahilos.Items(ie).Checked = True
                    ListBox2.Items.Insert(0, iml(i))
                    Exit For
                End If
            Next
        Next
        chie = True
        ' 3150 pixels at 7 per row leave room for 450 swatches, more than the 447 threads.
        carta2.Image = New Bitmap(34, 3150)
        Dim grafica7 As Graphics = Graphics.FromImage(carta2.Image)
        ' The control height follows the list at 7 pixels per colour plus 2, so 12 colours give
        ' 86.
        carta2.Height = ListBox2.Items.Count * 7 + 2
        For iu As Integer = 0 To ListBox2.Items.Count - 1
            grafica7.FillRectangle(New SolidBrush(ListBox2.Items.Item(iu)), 0, iu * 7, 33, 7)
            ' A white outline and a black one offset by one pixel frame each swatch.
            grafica7.DrawRectangle(Pens.White, 0, iu * 7, 32, 7)
            grafica7.DrawRectangle(Pens.Black, 1, iu * 7 + 1, 32, 7)
        Next
        grafica7.Dispose()
        ' Shows how many colours the pattern uses, with " + T" appended when transparencia is set.
        Label3.Text = ListBox2.Items.Count
        If transparencia Then
            Label3.Text = Label3.Text & " + T"
        End If
        'carta de colores -dibujagrafica
        Barra.Value = 0
        Dim carbmp As Bitmap
        carbmp = New Bitmap(1042, 1474)
        PictureBox11.Image = carbmp
        Dim cargraf As Graphics = Graphics.FromImage(PictureBox11.Image)
        ' Shifting the origin by (59, 50) leaves a margin for the row and column numbers drawn at
        ' negative coordinates. The white fill starts at (-59, -50) so it covers the whole bitmap.
        cargraf.TranslateTransform(59, 50)
        cargraf.FillRectangle(Brushes.White, -59, -50, carbmp.Width + 1, carbmp.Height + 1)
        Dim facti As Single
        ' facti scales each 25-unit cell to 1, 0.8, 0.6 or 0.5, depending on which mm option is
        ' checked.
        If mm5.Checked = True Then
            facti = 1
        ElseIf mm4.Checked = True Then
            facti = 0.8
        ElseIf mm3.Checked = True Then
            facti = 0.6
        Else
            facti = 0.5
        End If
        Dim numfilas As Integer
        Dim numcolumnas As Integer
        ' Cells per sheet grow as cells shrink: at 0.6 this gives Int(91.67) = 91 rows and
        ' Int(61.67) = 61 columns.
        numfilas = Int(55 / facti)
        numcolumnas = Int(37 / facti)
        Dim numfy As Integer
        Dim numchx As Integer
        Dim alturafoto As Integer
        Dim anchurafoto As Integer
        alturafoto = PictureBox4.Image.Height
        anchurafoto = PictureBox4.Image.Width
        ' numfy and numchx are the sheet counts down and across, rounded up. A pattern 120 pixels
        ' high with 55 rows per sheet needs Int(2.18) + 1 = 3 sheets.
        If alturafoto Mod numfilas = 0 Then
            numfy = CInt(alturafoto / numfilas)
        Else
            numfy = Int(alturafoto / numfilas) + 1
        End If
        If anchurafoto Mod numcolumnas = 0 Then
            numchx = CInt(anchurafoto / numcolumnas)
        Else
            numchx = Int(anchurafoto / numcolumnas) + 1
        End If
        Dim mxi1 As Integer
        Dim mxi2 As Integer
        ' These are the last column and row drawn on this first sheet, clamped so a pattern
        ' smaller than one sheet is not overrun.
        If anchurafoto < numcolumnas Then
            mxi1 = anchurafoto - 1
        Else
            mxi1 = numcolumnas - 1
        End If
        If alturafoto < numfilas Then
            mxi2 = alturafoto - 1
        Else
            mxi2 = numfilas - 1
        End If
        Dim b() As Object
        Dim numsimbolo As Integer
        ' Symbols are picked by position in b, the distinct opaque pattern colours, so each colour
        ' maps to one symbol pair.
        b = imagenpatron.Cast(Of Object).Where(Function(c) c.a <> 0).Distinct.ToArray
        Label1.Text = "Dibujando hojas del patrón..."
        StatusStrip1.Refresh()
        ' tracv counts down from -1, so the vertical offset (0 - tracv - 1) * numfilas is 0 on
        ' the first sheet.
        trac.Value = 1
        tracv.Value = -1
        Barra.Value = 0
        Barra.Maximum = mxi1
        Dim pj As Integer
        Dim pi As Integer
        For pi = 0 To mxi1
            Barra.Value = pi
            For pj = 0 To mxi2
                If pj = 0 Then
                    If pi Mod 10 = 0 Then
                        ' Column numbers appear every tenth cell, moved left 5 pixels per digit;
                        ' the trac offset is zero on the first sheet.
                        cargraf.DrawString(pi + (trac.Value - 1) * numcolumnas, Label8.Font, Brushes.Black, CInt(pi * 25 * facti - 5 * Len(CStr(pi + (trac.Value - 1) * numcolumnas))), -15)
                    End If
                End If
                If pi = 0 Then
                    If pj Mod 10 = 0 Then
                        cargraf.DrawString(pj + (0 - tracv.Value - 1) * numfilas, Label8.Font, Brushes.Black, -25, CInt(pj * 25 * facti - 7))
                    End If
                End If
                ' Scaling is applied for each cell and undone after it, so the numbers above are
                ' drawn unscaled while the cells use a 25-unit grid.
                cargraf.ScaleTransform(facti, facti)
                Using pincel As New SolidBrush(imagenpatron(pi, pj))
                    cargraf.FillRectangle(pincel, pi * 25, pj * 25, 25, 25)
                End Using
                ' Nonzero alpha counts as True, so transparent cells get their fill but no symbol.
                If imagenpatron(pi, pj).A Then
                    numsimbolo = Array.IndexOf(b, imagenpatron(pi, pj))
                    ' CInt turns the sum into Integer arithmetic so it can reach 765. Colours with
                    ' R+G+B above 402 take image numsimbolo*2 and the rest take numsimbolo*2+1;
                    ' white (765), for example, uses the even image.
                    If CInt(imagenpatron(pi, pj).R) + imagenpatron(pi, pj).G + imagenpatron(pi, pj).B > 402 Then
                        cargraf.DrawImage(ImageList1.Images(numsimbolo * 2), pi * 25, pj * 25)
                    Else
                        cargraf.DrawImage(ImageList1.Images(numsimbolo * 2 + 1), pi * 25, pj * 25)
                    End If
                End If
                dib(pi, pj, pi, pj, cargraf, Pens.White)
                cargraf.ScaleTransform(1 / facti, 1 / facti)
            Next
        Next
        Barra.Value = 0
        ' Draws an outline around the drawn cells, sized with the same facti scale.
        cargraf.DrawRectangle(Pens.Black, 0, 0, (mxi1 + 1) * facti * 25, (mxi2 + 1) * facti * 25 + 1)
        If PictureBox8.Enabled Then
            ' The optional footer items share one baseline 90 pixels above the bottom, each at a
            ' fixed x position.
            cargraf.DrawImage(PictureBox8.Image, 5, carbmp.Height - 90)
        End If
        If texto1.Enabled Then
            cargraf.DrawString(texto1.Text, texto1.Font, Brushes.Black, 40, carbmp.Height - 90)
        End If
        If texto2.Enabled Then
            cargraf.DrawString(texto2.Text, texto2.Font, Brushes.Black, 320, carbmp.Height - 90)
        End If
        If texto3.Enabled Then
            cargraf.DrawString(texto3.Text, texto3.Font, Brushes.Black, 542, carbmp.Height - 90)
        End If
        If DateTimePicker1.Enabled Then
            cargraf.DrawString(DateTimePicker1.Text, DateTimePicker1.Font, Brushes.Black, 750, carbmp.Height - 90)
        End If
        PictureBox11.Dock = DockStyle.None
        PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        ' The box is one pixel larger than the 1042 by 1474 bitmap.
        PictureBox11.Width = 1043
        PictureBox11.Height = 1475
        Dim tprx As Bitmap
        tprx = New Bitmap(PictureBox4.Image)
        Dim tprxa As Integer
        Dim tprya As Integer
        ' Fits the thumbnail in a 218-pixel square while keeping its aspect ratio, so a 300 by 150
        ' pattern becomes 218 by 109.
        If tprx.Width > tprx.Height Then
            tprxa = 218
            tprya = Int(218 * tprx.Height / tprx.Width)
        Else
            tprxa = Int(218 * tprx.Width / tprx.Height)
            tprya = 218
        End If
        Dim miniatubm As Bitmap
        miniatubm = New Bitmap(PictureBox2.Image)
        PictureBox12.Image = miniatubm
        PictureBox12.Width = tprxa
        PictureBox12.Height = tprya
        ' For a pattern under 218 in both directions, AutoSize resizes the box to the image and
        ' Normal then keeps that size, replacing the size set above.
        If PictureBox12.Image.Width < 218 And PictureBox12.Image.Height < 218 Then
            PictureBox12.SizeMode = PictureBoxSizeMode.AutoSize
            PictureBox12.SizeMode = PictureBoxSizeMode.Normal
        Else
            PictureBox12.SizeMode = PictureBoxSizeMode.StretchImage
        End If
        ' Centres the thumbnail in Panel7.
        PictureBox12.Location = New Point(Int((-PictureBox12.Width + Panel7.Width) / 2) - 1, Int((-PictureBox12.Height + Panel7.Height) / 2) - 1)
        'dibujamos la cuadricula
        Dim miniataur As Graphics
        ' The grid is drawn into miniatubm, which is a copy, so patronbmp gets no grid lines.
        miniataur = Graphics.FromImage(PictureBox12.Image)
        'hacemos lo mismo que ocurra en la carta de colores
        Dim cimi2 As Integer
        ' The thumbnail has one pixel per stitch, so lines drawn every numcolumnas pixels mark
        ' sheet edges across and every numfilas pixels mark them down.
        For cimi2 = 0 To PictureBox12.Image.Width - 1 Step numcolumnas
            miniataur.DrawLine(Pens.White, cimi2, 0, cimi2, PictureBox12.Image.Height - 1)
            miniataur.DrawLine(Pens.Black, cimi2 + 1, 0, cimi2 + 1, PictureBox12.Image.Height - 1)
        Next
        'para colores
        'hacemos lo mismo que ocurra en la carta de colores
        Dim cimi3 As Integer
        ' Draws the horizontal sheet edges, one every numfilas pixels.
        For cimi3 = 0 To PictureBox12.Image.Height - 1 Step numfilas
            miniataur.DrawLine(Pens.White, 0, cimi3, PictureBox12.Image.Width - 1, cimi3)
            miniataur.DrawLine(Pens.Black, 0, cimi3 + 1, PictureBox12.Image.Width - 1, cimi3 + 1)
        Next
        miniataur.Dispose()
        PictureBox11.Dock = DockStyle.None
        ' Centres the chart in Panel3; the position goes negative when the chart is larger than
        ' the panel.
        PictureBox11.Location = New Point(Int((-PictureBox11.Width + Panel3.Width) / 2), Int((-PictureBox11.Height + Panel3.Height) / 2))
        PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ' The scroll range runs from the overflow, a negative number, up to 0. With a panel 800
        ' wide, the minimum is 800 - 2 - 1043 = -245 and the start value is Int(-122.5) = -123.
        If PictureBox11.Width > Panel3.Width - 2 Then
            hs2.Maximum = 0
            hs2.Minimum = Panel3.Width - 2 - PictureBox11.Width
            hs2.Value = Int((Panel3.Width - 2 - PictureBox11.Width) / 2)
            hs2.Enabled = True
        Else
            hs2.Enabled = False
        End If
        If PictureBox11.Height > Panel3.Height - 2 Then
            vs2.Maximum = 0
            vs2.Minimum = Panel3.Height - 2 - PictureBox11.Height
            vs2.Value = Int((Panel3.Height - 2 - PictureBox11.Height) / 2)
            vs2.Enabled = True
        Else
            vs2.Enabled = False
        End If
        ' tracv is kept negative, from -numfy up to -1, so -tracv.Value is the sheet row; both
        ' selectors start on sheet 1.1.
        trac.Maximum = numchx + 1
        tracv.Maximum = -1
        tracv.Minimum = -numfy
        trac.Value = 1
        tracv.Value = -1
        trac.Enabled = True
        tracv.Enabled = True
        Label7.Visible = True
        Label7.Enabled = True
        ' Draws the header: an image and text at the top right and the sheet label at the top
        ' left, all in the translated coordinates.
        cargraf.DrawImage(PictureBox18.Image, 780, -38)
        cargraf.DrawString("www.puntocruz.example", Label8.Font, Brushes.Black, 810, -29)
        cargraf.DrawString("Hoja 1.1", Label8.Font, Brushes.Black, 0, -29)
        cargraf.Dispose()
        ' Places the Label7 marker at the current sheet's corner on the thumbnail, scaling stitch
        ' counts by displayed width over image width. On sheet 1.1 both offsets are 0, so the
        ' marker sits at the thumbnail's top-left.
        Label7.Location = New Point((trac.Value - 1) * numcolumnas * (PictureBox12.Width) / PictureBox12.Image.Width + PictureBox12.Location.X, (0 - tracv.Value - 1) * numfilas * (PictureBox12.Height) / PictureBox12.Image.Height + PictureBox12.Location.Y)
        Label6.Text = "Hoja 1.1"
        vs1.Enabled = True
        hs1.Enabled = True
        carta2.Cursor = Cursors.Hand
        chi11 = False 'lista de hilos no seleccionados
        PictureBox13.Visible = False
        PictureBox14.Visible = False
        ElBordadoToolStripMenuItem.Enabled = False
        If ListBox2.Items.Count = 153 Or Label2.Text = Label3.Text Then
            PictureBox1.Cursor = Cursors.Arrow
        Else
            PictureBox1.Cursor = Cursors.Hand
        End If
        GuardarImagenPatrónToolStripMenuItem.Enabled = True
        TamañoCuadrículaToolStripMenuItem.Enabled = True
        ajuste()
        activar1()
        CrearBordado.Enabled = True
    End Sub
End Class
