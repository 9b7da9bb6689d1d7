' Renders the color pattern held in imagenpatron and PictureBox4 two ways: as a simulated
' embroidery image and as printable chart sheets. bordado tints a stitch template once per
' distinct color, tiles a thread texture as background, then stamps one tinted 10-pixel stitch per
' opaque pattern pixel inside a 100-pixel margin, and sizes PictureBox9 and its scroll bars around
' the result. The zoom menu handlers keep exactly one zoom item checked, then either call zbordado
' or switch PictureBox9 to fit-to-panel mode. The ToolStripMenuItem23 handler draws one 1043x1475
' sheet chosen by trac and tracv: a grid section with coordinates and color symbols, or a legend
' with stitch counts and thread amounts.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ToolStripMenuItem18_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click
        ' Works like a radio group: clicking the item that is already checked does nothing,
        ' otherwise the other zoom items are cleared before zbordado runs with level 1.
        If ToolStripMenuItem18.Checked = False Then
            ToolStripMenuItem18.Checked = True
            ToolStripMenuItem19.Checked = False
            ZoomX3ToolStripMenuItem.Checked = False
            ZoomX4ToolStripMenuItem.Checked = False
            ZoomX5ToolStripMenuItem.Checked = False
            ToolStripMenuItem20.Checked = False
            zbordado(1)
        End If
    End Sub

    Private Sub ToolStripMenuItem19_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem19.Click
        ' Same radio-style switch as the level 1 item, but passes 2 to zbordado.
        If ToolStripMenuItem19.Checked = False Then
            ToolStripMenuItem19.Checked = True
            ToolStripMenuItem18.Checked = False
            ZoomX3ToolStripMenuItem.Checked = False
            ZoomX4ToolStripMenuItem.Checked = False
            ZoomX5ToolStripMenuItem.Checked = False
            ToolStripMenuItem20.Checked = False
            zbordado(2)
        End If
    End Sub

    Private Sub ToolStripMenuItem20_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        ' Fit mode: no zoom level is computed; the picture fills Panel6 with Zoom sizing, so the
        ' scroll bars have nothing to move and are disabled.
        If ToolStripMenuItem20.Checked = False Then
            ToolStripMenuItem18.Checked = False
            ToolStripMenuItem19.Checked = False
            ZoomX3ToolStripMenuItem.Checked = False
            ZoomX4ToolStripMenuItem.Checked = False
            ZoomX5ToolStripMenuItem.Checked = False
            ToolStripMenuItem20.Checked = True
            PictureBox13.Visible = False
            PictureBox9.BackgroundImage = Nothing
            PictureBox9.Dock = DockStyle.Fill
            PictureBox9.SizeMode = PictureBoxSizeMode.Zoom
            HScrollBar1.Enabled = False
            VScrollBar1.Enabled = False
        End If
    End Sub

    Private Sub bordado()
        If PictureBox2.Enabled = False Then Exit Sub
        ToolStripMenuItem19.Enabled = True
        ZoomX3ToolStripMenuItem.Enabled = True
        ZoomX4ToolStripMenuItem.Enabled = True
        ZoomX5ToolStripMenuItem.Enabled = True
        ' Canvas area check: each pattern pixel becomes 10x10 plus a 200-pixel margin. A 400x400
        ' pattern gives 4200*4200 = 17,640,000 and passes; 430x430 gives 4500*4500 = 20,250,000
        ' and triggers the warning and disables the higher zoom items.
        If (PictureBox4.Image.Width * 10 + 200) * (PictureBox4.Image.Height * 10 + 200) > 20000000 Then
            ToolStripMenuItem19.Enabled = False
            ZoomX3ToolStripMenuItem.Enabled = False
            ZoomX4ToolStripMenuItem.Enabled = False
            ZoomX5ToolStripMenuItem.Enabled = False
            If MsgBox("La imagen del bordado puede ocupar gran cantidad de memoria. Se recomienda guardar antes la imagen del patrón" & ControlChars.Lf & ControlChars.Lf & "Si ocurre un error podrá volver a abrir la imagen guardada y calcular su patrón con el máximo nº de colores" & ControlChars.Lf & ControlChars.Lf & "¿Desea continuar con el cálculo del bordado?", MsgBoxStyle.YesNo, "Evrira") = MsgBoxResult.No Then
                ' On No the zoom items are enabled again, so cancelling leaves the menu as it was
                ' before the call.
                ToolStripMenuItem19.Enabled = True
                ZoomX3ToolStripMenuItem.Enabled = True
                ZoomX4ToolStripMenuItem.Enabled = True
                ZoomX5ToolStripMenuItem.Enabled = True
                Exit Sub
            End If
        End If
        ' The loops below run on the UI thread, so the form is repainted now, before it blocks.
        Refresh()

        PictureBox9.Enabled = True
        ElBordadoToolStripMenuItem.Enabled = True
        ToolStripMenuItem17.Enabled = True
        ColorDeTelaToolStripMenuItem.Enabled = True
        ToolStripMenuItem18.Checked = True
        ToolStripMenuItem19.Checked = False
        ZoomX3ToolStripMenuItem.Checked = False
        ZoomX4ToolStripMenuItem.Checked = False
        ZoomX5ToolStripMenuItem.Checked = False
        ToolStripMenuItem20.Checked = False
        Cursor = Cursors.WaitCursor
        Dim r, g, b As Integer
        Dim color2 As Color
        Dim hilo2 As Integer = 10
        Dim nuevaimagen As Bitmap
        Dim puntada As Bitmap
        Dim patron As Bitmap
        Dim imagenhilo As Bitmap
        Dim bordador As Bitmap()
        Dim graf As Graphics
        Dim colores As Color()
        Dim i, j, k, l, m, n As Integer

        ' Distinct colors of the pattern, transparent included; a color's position in this array
        ' is the index of its tinted stitch in bordador.
        Dim lista As Object() = (From pixel In imagenpatron Select pixel Distinct).ToArray
        ReDim colores(lista.Count - 1)
        For m = 0 To colores.Count - 1
            colores(m) = lista(m)
        Next

        ' puntada is the untinted template; each color gets its own copy so tinting one does not
        ' affect the others.
        puntada = New Bitmap(PictureBox7.Image)
        ReDim bordador(colores.Count - 1)
        For i = 0 To colores.Count - 1
            bordador(i) = New Bitmap(PictureBox7.Image)
        Next
        Label1.Text = "Creando bordado..."
        StatusStrip1.Refresh()
        ' The progress range covers both phases: n runs 0..colors-1, then k + colors-1 runs up to
        ' width-1 + colors-1, ending exactly at Maximum.
        Barra.Maximum = colores.Count - 1 + PictureBox4.Image.Width - 1
        For n = 0 To colores.Count - 1
            Barra.Value = n
            ' Only the top-left 10x10 pixels are tinted, because each stitch is drawn on a
            ' 10-pixel step; pixels not fully opaque keep the template's original value.
            For j = 0 To hilo2 - 1
                For k = 0 To hilo2 - 1
                    color2 = puntada.GetPixel(j, k)
                    If color2.A = 255 Then
                        ' Shifts each channel so a template value of 165 maps to the thread color.
                        ' For example, a template R of 200 with a thread R of 100 gives 135;
                        ' results are clamped to 0..255 below.
                        r = Int(color2.R) - 165 + Int(colores(n).R)
                        g = Int(color2.G) - 165 + Int(colores(n).G)
                        b = Int(color2.B) - 165 + Int(colores(n).B)
                        If r < 0 Then r = 0
                        If r > 255 Then r = 255
                        If g < 0 Then g = 0
                        If g > 255 Then g = 255
                        If b < 0 Then b = 0
                        If b > 255 Then b = 255
                        bordador(n).SetPixel(j, k, Color.FromArgb(r, g, b))
                    End If
                Next
            Next
        Next
        nuevaimagen = New Bitmap(PictureBox4.Image.Width * hilo2 + 200, PictureBox4.Image.Height * hilo2 + 200)
        imagenhilo = New Bitmap(PictureBox17.Image)
        Dim anterior As Image = PictureBox9.Image
        PictureBox9.Image = nuevaimagen
        ' The new bitmap is assigned before the old one is disposed, so PictureBox9 never holds a
        ' disposed image.
        If anterior IsNot Nothing Then anterior.Dispose()
        patron = New Bitmap(PictureBox4.Image)
        graf = Graphics.FromImage(PictureBox9.Image)
        ' Tiles the thread texture every 20 pixels. For a width of 100, CInt(49.5) rounds to 50,
        ' plus 10 gives 60, so the last tile starts at 1199 on a 1200-pixel-wide canvas.
        For i = 0 To CInt((PictureBox4.Image.Width - 1) / 2) + 10
            For j = 0 To CInt((PictureBox4.Image.Height - 1) / 2) + 10
                graf.DrawImage(imagenhilo, i * 20 - 1, j * 20 - 1)
            Next
        Next
        For k = 0 To PictureBox4.Image.Width - 1
            Barra.Value = k + colores.Count - 1
            For l = 0 To PictureBox4.Image.Height - 1
                ' Pixels with alpha of 64 or less are left as background. The lookup depends on
                ' every stitched pixel color being present in colores, which was built from
                ' imagenpatron rather than from patron.
                If patron.GetPixel(k, l).A > 64 Then
                    graf.DrawImage(bordador(Array.IndexOf(colores, patron.GetPixel(k, l))), k * hilo2 + 100, (l * hilo2 + 100))

                End If
            Next
        Next
        graf.Dispose()
        patron.Dispose()
        imagenhilo.Dispose()
        puntada.Dispose()
        ' Every tinted stitch is released once drawing ends; nuevaimagen stays alive because
        ' PictureBox9 displays it.
        Array.ForEach(bordador, Sub(tono) tono.Dispose())
        Barra.Value = 0
        Label1.Text = "Terminado"
        Timer1.Start()

        Cursor = Cursors.Arrow
        PictureBox9.Dock = DockStyle.None
        ' The display size is the canvas divided by 3 and multiplied by 1.1111111, about
        ' canvas/2.7. A 1200-pixel canvas becomes 444.44, which is stored as an integer width of
        ' 444.
        PictureBox9.Width = (PictureBox4.Image.Width * hilo2 + 200) / 3 * 1.1111111
        PictureBox9.Height = (PictureBox4.Image.Height * hilo2 + 200) / 3 * 1.1111111
        With PictureBox9
            ' Centers the picture in Panel6, allowing 2 pixels for the border; when the picture is
            ' larger, the offset is negative.
            .Location = New System.Drawing.Point(Int((-PictureBox9.Width + Panel6.Width - 2) / 2), Int((-PictureBox9.Height + Panel6.Height - 2) / 2))
            PictureBox9.SizeMode = PictureBoxSizeMode.StretchImage
            If PictureBox9.Width > Panel6.Width - 2 Then
                ' The range runs from the negative overflow up to 0, so a scroll value is directly
                ' a left offset. Starting at half the overflow matches the centered location set
                ' above.
                HScrollBar1.Maximum = 0
                HScrollBar1.Minimum = Panel6.Width - 2 - PictureBox9.Width
                HScrollBar1.Value = Int((Panel6.Width - 2 - PictureBox9.Width) / 2)
                HScrollBar1.Enabled = True
            Else
                HScrollBar1.Enabled = False
            End If
            If PictureBox9.Height > Panel6.Height - 2 Then
                VScrollBar1.Maximum = 0
                VScrollBar1.Minimum = Panel6.Height - 2 - PictureBox9.Height
                VScrollBar1.Value = Int((Panel6.Height - 2 - PictureBox9.Height) / 2)
                VScrollBar1.Enabled = True
            Else
                VScrollBar1.Enabled = False
            End If
            PictureBox9.Visible = True
        End With
    End Sub
    Private Sub ToolStripMenuItem23_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem23.Click
        ' When neither 24 nor 23 is checked, 23 is checked again and nothing is redrawn, so at
        ' least one of the two options stays on.
        If ToolStripMenuItem24.Checked = False And ToolStripMenuItem23.Checked = False Then
            ToolStripMenuItem23.Checked = True
            Exit Sub
        End If
        Dim dibu2 As Bitmap
        Dim nh, mh As Integer
        Dim por As Single
        Dim i, j As Integer
        Dim x, y As Integer
        Dim pluma2 As Pen
        Dim cordmc() As Object
        Dim graf As Graphics
        Dim ii, jj As Integer
        Dim contapuntos As Integer()
        Dim numcolor As Integer
        Dim textomadejas As String
        Dim madejas As Single
        dibu2 = New Bitmap(1043, 1475)
        Dim anterior As Image = PictureBox11.Image
        PictureBox11.Image = dibu2
        If anterior IsNot Nothing Then anterior.Dispose()
        graf = Graphics.FromImage(PictureBox11.Image)
        ' The translation leaves a 59x50 margin for headers and row labels; the fill starts at
        ' -59,-50 so it covers the whole bitmap.
        graf.TranslateTransform(59, 50)
        graf.FillRectangle(Brushes.White, -59, -50, dibu2.Width + 1, dibu2.Height + 1)

        ' por scales the 25-pixel cell. Rows and columns per sheet are divided by the same factor,
        ' so the grid stays about 925x1375: with por 0.5, nh = 74 and mh = 110, and 74*12.5 by
        ' 110*12.5 is 925x1375.
        If mm5.Checked = True Then
            por = 1
        Else
            If mm4.Checked = True Then
                por = 0.8
            Else
                If mm3.Checked = True Then
                    por = 0.6
                Else
                    por = 0.5
                End If
            End If
        End If
        mh = Int(55 / por)
        nh = Int(37 / por)
        y = PictureBox4.Image.Height
        x = PictureBox4.Image.Width
        Dim lx, ly As Integer
        ' The last column sheet shows only the remainder. Example: width 100 with nh 37 leaves 26
        ' columns, so lx = 25.
        If trac.Value = trac.Maximum - 1 Then
            If x Mod nh = 0 Then
                lx = nh - 1
            Else
                lx = x Mod nh - 1
            End If
        Else
            lx = nh - 1
        End If
        ' tracv runs over negative values, so sheet row r is -tracv.Value and tracv.Minimum is the
        ' last row, which gets the remainder just like the last column.
        If tracv.Value = tracv.Minimum Then
            If y Mod mh = 0 Then
                ly = mh - 1
            Else
                ly = y Mod mh - 1
            End If
        Else
            ly = mh - 1
        End If

        If ToolStripMenuItem24.Checked = True Then
            pluma2 = Pens.White
        Else
            pluma2 = Pens.Black
        End If
        ' Only opaque distinct colors are kept; a color's index selects its pair of symbol images,
        ' numcolor*2 and numcolor*2+1.
        cordmc = (From pixel In imagenpatron Select pixel Where pixel.A <> 0 Distinct).ToArray
        ' trac values below Maximum select grid column sheets; Maximum itself selects the legend
        ' sheet.
        If trac.Value < trac.Maximum Then
            For i = 0 To lx
                For j = 0 To ly
                    ' i and j are local cells, while x and y are global pattern coordinates. Width
                    ' and height were already used for lx and ly, so reusing x and y is harmless
                    ' here.
                    x = i + (trac.Value - 1) * nh
                    y = j + (0 - tracv.Value - 1) * mh
                    If j = 0 Then
                        ' Labels every 10 cells are drawn in unscaled coordinates, hence i*25*por.
                        ' Each digit shifts the label 5 pixels left to roughly center it.
                        If x Mod 10 = 0 Then graf.DrawString(x, Label8.Font, Brushes.Black, CInt(i * 25 * por - 5 * Len(CStr(x))), -15)
                    End If
                    If i = 0 Then
                        If y Mod 10 = 0 Then graf.DrawString(y, Label8.Font, Brushes.Black, -25, CInt(j * 25 * por - 7))
                    End If
                    ' The scale is multiplied into the transform for this cell and undone at the
                    ' end of the loop; without that, scales would accumulate across cells and the
                    ' next labels would be scaled too.
                    graf.ScaleTransform(por, por)
                    If ToolStripMenuItem24.Checked = True Then
                        Using pincel As New SolidBrush(imagenpatron(x, y))
                            graf.FillRectangle(pincel, i * 25, j * 25, 25, 25)
                        End Using
                    End If
                    dib(x, y, i, j, graf, pluma2)
                    If imagenpatron(x, y).A <> 0 Then
                        numcolor = Array.IndexOf(cordmc, (imagenpatron(x, y)))
                        If ToolStripMenuItem23.Checked = True Then
                            If ToolStripMenuItem24.Checked = True Then
                                ' A channel sum above 402 means an average above 134, so light
                                ' fills get the first symbol variant and dark fills the second;
                                ' without color fill the first variant is always used.
                                If CInt(imagenpatron(x, y).R) + CInt(imagenpatron(x, y).G) + CInt(imagenpatron(x, y).B) > 402 Then
                                    graf.DrawImage(ImageList1.Images(numcolor * 2), i * 25, j * 25)
                                Else
                                    graf.DrawImage(ImageList1.Images(numcolor * 2 + 1), i * 25, j * 25)

                                End If
                            Else
                                graf.DrawImage(ImageList1.Images(numcolor * 2), i * 25, j * 25)
                            End If

                        End If
                    End If
                    graf.ScaleTransform(1 / por, 1 / por)
                Next
            Next
            graf.DrawString(("Hoja " & trac.Value & "." & -tracv.Value), Label8.Font, Brushes.Black, 0, (-29))
            ' Moves Label7 over the sheet's origin on the PictureBox12 thumbnail by converting
            ' pattern cells to thumbnail pixels, using the box-to-image size ratio.
            Label7.Location = New System.Drawing.Point((trac.Value - 1) * nh * PictureBox12.Width / PictureBox12.Image.Width + PictureBox12.Location.X, (-tracv.Value - 1) * mh * PictureBox12.Height / PictureBox12.Image.Height + PictureBox12.Location.Y)
            Label7.Visible = True
            tracv.Enabled = True
            graf.DrawRectangle(Pens.Black, 0, 0, (lx + 1) * por * 25, (ly + 1) * por * 25)
        Else
            graf.DrawString("m. = metros de hilo     @ = nº de madejas de 8 m     Cálculo realizado para Aida 14 (5,5 puntos/cm) con el hilo entero (6 hebras)     Numeración DMC", Label8.Font, Brushes.Black, 25, 1320)
            ' The total sheet count is the grid rows (-tracv.Minimum) times the grid columns
            ' (trac.Maximum - 1), which leaves out the legend sheet.
            graf.DrawString((CStr(cordmc.Count) & " Colores           " & CStr(imagenpatron.GetLength(0)) & " x " & CStr(imagenpatron.GetLength(1)) & " Puntos              " & CStr(-tracv.Minimum * (trac.Maximum - 1)) & " Hojas"), Label8.Font, Brushes.Black, 25, 1350)
            ' The count is a full scan of the pattern for each color, so the cost grows with
            ' colors times cells.
            ReDim contapuntos(cordmc.Count - 1)
            For i = 0 To cordmc.Count - 1
                For ii = 0 To imagenpatron.GetLength(0) - 1
                    For jj = 0 To imagenpatron.GetLength(1) - 1
                        If imagenpatron(ii, jj) = cordmc(i) Then contapuntos(i) += 1
                    Next
                Next
            Next
            For i = 0 To cordmc.Count - 1
                If ToolStripMenuItem24.Checked = True Then
                    ' The legend holds 26 entries per column, 150 pixels apart, with 50 pixels per
                    ' row. Entry 30 lands in column 1, row 4, at x 175, y 225.
                    graf.FillRectangle(New SolidBrush(cordmc(i)), 25 + 150 * (i \ 26), 25 + (i Mod 26) * 50, 25, 25)
                End If
                graf.DrawRectangle(Pens.Black, 25 + 150 * (i \ 26), 25 + (i Mod 26) * 50, 25, 25)
                graf.DrawString(dmcn(Array.IndexOf((dmc), (cordmc(i)))), fa.Font, Brushes.Black, 50 + 150 * Int(i / 26), 28 + (i Mod 26) * 50)
                ' Thread length uses 0.88 cm per stitch: CInt rounds to whole centimeters, then
                ' dividing by 100 gives meters. For 1000 stitches, 880 becomes 8.8 m.
                graf.DrawString(CStr((CInt(contapuntos(i) * 0.88) / 100)) & " m.", Label8.Font, Brushes.Black, 100 + 150 * Int(i / 26), 19 + (i Mod 26) * 50)
                graf.DrawString(CStr(contapuntos(i)) & " ptos", Label8.Font, Brushes.Black, 100 + 150 * Int(i / 26), 45 + (i Mod 26) * 50)
                ' Skeins of 8 m are rounded up to the next quarter. Here 2.6 skeins print as
                ' 2+3/4, and a whole value such as 0 still prints +1/4.
                madejas = contapuntos(i) * 0.88 / 100 / 8
                textomadejas = ""
                If madejas <= Int(madejas) + 0.25 Then
                    textomadejas = Int(madejas) & "+1/4 " & "@"
                Else
                    If madejas > Int(madejas) + 0.25 And madejas <= Int(madejas) + 0.5 Then
                        textomadejas = Int(madejas) & "+1/2 " & "@"
                    Else
                        If madejas > Int(madejas) + 0.5 And madejas <= Int(madejas) + 0.75 Then
                            textomadejas = Int(madejas) & "+3/4 " & "@"
                        Else
                            If madejas > Int(madejas) + 0.75 Then
                                textomadejas = Int(madejas) + 1 & " @"
                            End If
                        End If
                    End If
                End If
                graf.DrawString(textomadejas, Label8.Font, Brushes.Black, 100 + 150 * Int(i / 26), 32 + (i Mod 26) * 50)
                If cordmc(i).a <> 0 Then

                    If ToolStripMenuItem23.Checked = True Then
                        If ToolStripMenuItem24.Checked = True Then
                            If CInt(cordmc(i).R) + CInt(cordmc(i).G) + CInt(cordmc(i).B) > 402 Then
                                graf.DrawImage(ImageList1.Images(i * 2), 25 + 150 * (i \ 26), 25 + (i Mod 26) * 50)
                            Else
                                graf.DrawImage(ImageList1.Images(i * 2 + 1), 25 + 150 * (i \ 26), 25 + (i Mod 26) * 50)

                            End If
                        Else
                            graf.DrawImage(ImageList1.Images(i * 2), 25 + 150 * (i \ 26), 25 + (i Mod 26) * 50)
                        End If
                    End If
                End If
            Next
            ' The legend is not tied to a grid row, so the row selector and the thumbnail marker
            ' are turned off.
            tracv.Enabled = False
            Label7.Visible = False
            graf.DrawRectangle(Pens.Black, 0, 0, 925, 1375)
        End If
        ' Header and footer items are drawn on every sheet type; each footer item appears only
        ' while its source control is enabled.
        graf.DrawImage(PictureBox18.Image, 780, -38)
        graf.DrawString("www.puntodecruz.example", Label8.Font, Brushes.Black, 810, (-29))
        If PictureBox8.Enabled Then
            graf.DrawImage(PictureBox8.Image, 5, dibu2.Height - 90)
        End If
        If texto1.Enabled Then
            graf.DrawString(texto1.Text, texto1.Font, Brushes.Black, 40, dibu2.Height - 90)
        End If
        If texto2.Enabled Then
            graf.DrawString(texto2.Text, texto2.Font, Brushes.Black, 320, dibu2.Height - 90)
        End If
        If texto3.Enabled Then
            graf.DrawString(texto3.Text, texto3.Font, Brushes.Black, 542, dibu2.Height - 90)
        End If
        If DateTimePicker1.Enabled Then
            graf.DrawString(DateTimePicker1.Text, DateTimePicker1.Font, Brushes.Black, 750, dibu2.Height - 90)
        End If
        ' The Graphics is released before the refresh so the finished bitmap is what gets painted.
        graf.Dispose()
        PictureBox11.Refresh()
    End Sub

End Class
