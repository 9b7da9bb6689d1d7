' Handles the mouse, scroll-bar, resize and menu events that keep the form's pictures positioned,
' zoomed and saved, and that let the user pick colors into the palette. Each scroll bar runs from
' a negative minimum up to 0, so a bar's value is directly the left or top offset of its picture,
' and the resize handlers recenter each picture and set those ranges. Clicking the base image
' PictureBox1 in hand-cursor mode adds the clicked color to ListBox2, and clicking the pattern
' PictureBox2 removes one; both then redraw the swatch strip in carta2 and call patronp. Every
' zoom path here resizes the base pair (PictureBox3 into PictureBox1) first, then calls zoom3
' again for the pattern pair (PictureBox4 into PictureBox2) with factor 1, but only while
' PictureBox2 is enabled. Saving builds each output name from the chosen prefix plus a fixed
' suffix and refuses to write over the file currently named in Abrir.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Hs1.Scroll"
    Private Sub hs1_Scroll1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles hs1.Scroll
        ' Because the range runs from a negative Minimum up to 0, the bar value is used directly
        ' as the X offset. Both base and pattern pictures take it, which keeps them horizontally
        ' aligned. hs is set to match so the base image's own bar shows the same position.
        PictureBox2.Location = New Point(hs1.Value, PictureBox2.Location.Y)
        PictureBox1.Location = New Point(hs1.Value, PictureBox1.Location.Y)
        hs.Value = hs1.Value
    End Sub
#End Region

#Region "Hs2.Scroll"
    Private Sub hs2_Scroll1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles hs2.Scroll
        ' Only the horizontal position changes here. The Y offset is left as it is.
        PictureBox11.Location = New Point(hs2.Value, PictureBox11.Location.Y)
    End Sub
#End Region

#Region "HScrollBar1.Scroll"
    Private Sub HScrollBar1_Scroll1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        PictureBox9.Location = New Point(HScrollBar1.Value, PictureBox9.Location.Y)
    End Sub
#End Region

#Region "Guardar la hoja actual y guardar la imagen"
    Private Sub LaHojaActualToolStripMenuItem_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaHojaActualToolStripMenuItem.Click
        'Verificar que no coincida con el nombre del archivo abierto
        guardar.CheckPathExists = True
        ' The dialog starts from the current prefix, and the name the user accepts is used as a
        ' prefix. A suffix is appended below, so the file actually written never carries the exact
        ' name shown in the dialog.
        guardar.FileName = prefijo.Text
        guardar.OverwritePrompt = True
        guardar.Title = "Guardar la hoja actual. Escriba un prefijo para todos los archivos"
        If guardar.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' At trac's maximum the whole sheet is written as a single "Hoja-de-signos.png".
            ' Otherwise the name carries trac and the negated tracv. For example, trac = 2 and
            ' tracv = -3 give "Hoja-2-3.png".
            If trac.Value = trac.Maximum Then
                ' The save is refused when the file open in Abrir still exists and is exactly the
                ' path about to be written. Without this check, the image being worked on could be
                ' replaced by the sheet.
                If My.Computer.FileSystem.FileExists(Abrir.FileName) And Abrir.FileName = guardar.FileName & "Hoja-de-signos.png" Then
                    MsgBox("No se puede guardar el archivo '" + Dir(Abrir.FileName) + "'." + " El archivo que tiene abierto '" + Dir(Abrir.FileName) + "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                Else
                    PictureBox11.Image.Save(guardar.FileName & "Hoja-de-signos.png", System.Drawing.Imaging.ImageFormat.Png)
                End If
            Else
                ' Same guard as the full-sheet branch, but it is compared against the numbered
                ' sheet name built from trac and tracv.
                If My.Computer.FileSystem.FileExists(Abrir.FileName) And Abrir.FileName = guardar.FileName & "Hoja-" & trac.Value & "-" & (-tracv.Value) & ".png" Then
                    MsgBox("No se puede guardar el archivo '" + Dir(Abrir.FileName) + "'." + " El archivo que tiene abierto '" + Dir(Abrir.FileName) + "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                Else
                    PictureBox11.Image.Save(guardar.FileName & "Hoja-" & trac.Value & "-" & (-tracv.Value) & ".png", System.Drawing.Imaging.ImageFormat.Png)
                End If
            End If
        End If
    End Sub

    Private Sub LaImagenToolStripMenuItem_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaImagenToolStripMenuItem.Click
        'Verificar que no coincida con el nombre del archivo abierto
        guardar.CheckPathExists = True
        guardar.FileName = prefijo.Text
        guardar.OverwritePrompt = True
        guardar.Title = "Guardar la imagen del patrón. Escriba un prefijo para todos los archivos"
        If guardar.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' This blocks writing "Imagen.png" over the file loaded through Abrir. Unlike the
            ' sheet save, there is no Exit Sub here because nothing follows the If.
            If My.Computer.FileSystem.FileExists(Abrir.FileName) And Abrir.FileName = guardar.FileName & "Imagen.png" Then
                MsgBox("No se puede guardar. El archivo que tiene abierto '" + Dir(Abrir.FileName) + "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", MsgBoxStyle.Exclamation, "Error")
            Else
                ' PictureBox4's image is the one written, not the displayed PictureBox2.
                PictureBox4.Image.Save(guardar.FileName & "Imagen.png", System.Drawing.Imaging.ImageFormat.Png)
            End If
        End If
    End Sub
#End Region

#Region "Ajuste en Panel 1 y 2"
    ''' <summary>
    ''' Although this handles Panel2.Resize, it recenters both the base picture in Panel1 and the
    ''' pattern picture in Panel2. The 2 pixels subtracted leave a margin inside each panel.
    ''' </summary>
    Private Sub Panel2_Resize1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel2.Resize
        If PictureBox1.Enabled = False Then Exit Sub
        ' When the picture fits, this gives a positive offset that centers it. When it is larger,
        ' the offset goes negative and matches the scroll value set just below.
        PictureBox1.Location = New Point(Int((Panel1.Width - 2 - PictureBox1.Width) / 2), Int((Panel1.Height - 2 - PictureBox1.Height) / 2))
        If PictureBox1.Width > Panel1.Width - 2 Then
            hs.Maximum = 0
            ' For example, a 498 px inner width and an 800 px picture give Minimum = -302 and
            ' Value = Int(-302 / 2) = -151. The picture starts centered, and the bar can move it
            ' from -302 to 0.
            hs.Minimum = Panel1.Width - 2 - PictureBox1.Width
            hs.Value = Int((Panel1.Width - 2 - PictureBox1.Width) / 2)
            hs.Enabled = True
        Else
            hs.Enabled = False
        End If
        If PictureBox1.Height > Panel1.Height - 2 Then
            vs.Maximum = 0
            vs.Minimum = Panel1.Height - 2 - PictureBox1.Height
            vs.Value = Int((Panel1.Height - 2 - PictureBox1.Height) / 2)
            vs.Enabled = True
        Else
            vs.Enabled = False
        End If

        ' The pattern half is skipped while PictureBox2 is disabled. The base picture has already
        ' been laid out by this point.
        If PictureBox2.Enabled = False Then
            Exit Sub
        End If

        PictureBox2.Location = New Point(Int((Panel2.Width - 2 - PictureBox2.Width) / 2), Int((Panel2.Height - 2 - PictureBox2.Height) / 2))
        If PictureBox2.Width > Panel2.Width - 2 Then
            hs1.Maximum = 0
            hs1.Minimum = Panel2.Width - 2 - PictureBox2.Width
            hs1.Value = Int((Panel2.Width - 2 - PictureBox2.Width) / 2)
            hs1.Enabled = True
        Else
            hs1.Enabled = False
        End If
        If PictureBox2.Height > Panel2.Height - 2 Then
            vs1.Maximum = 0
            vs1.Minimum = Panel2.Height - 2 - PictureBox2.Height
            vs1.Value = Int((Panel2.Height - 2 - PictureBox2.Height) / 2)
            vs1.Enabled = True
        Else
            vs1.Enabled = False
        End If
    End Sub
#End Region

#Region "Ajuste en Panel 3, 6 y 7"
    Private Sub Panel3_Resize1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel3.Resize
        If PictureBox11.Enabled = False Then Exit Sub
        ' PictureBox12 is recentered in Panel7 on every Panel3 resize. It gets no scroll bars, so
        ' an oversized PictureBox12 is simply clipped.
        PictureBox12.Location = New Point(Int((Panel7.Width - 2 - PictureBox12.Width) / 2), Int((Panel7.Height - 2 - PictureBox12.Height) / 2))
        ' This uses the same centering rule as Panel1 and Panel2: a negative offset with the hs2
        ' and vs2 ranges when PictureBox11 overflows Panel3, otherwise a plain centered position
        ' with the bar disabled.
        PictureBox11.Location = New Point(Int((Panel3.Width - 2 - PictureBox11.Width) / 2), Int((Panel3.Height - 2 - PictureBox11.Height) / 2))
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
    End Sub

    Private Sub Panel6_Resize1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel6.Resize
        If PictureBox9.Enabled = False Then Exit Sub
        ' PictureBox9 in Panel6 follows the same centering and negative-range scheme, using
        ' HScrollBar1 and VScrollBar1.
        PictureBox9.Location = New Point(Int((Panel6.Width - 2 - PictureBox9.Width) / 2), Int((Panel6.Height - 2 - PictureBox9.Height) / 2))
        If PictureBox9.Width > Panel6.Width - 2 Then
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
    End Sub
#End Region

#Region "PictureBox1.MouseDown"
    Private Sub PictureBox1_MouseDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim h As Bitmap
        Dim c As Color
        Dim g As Graphics
        Dim i, j As Integer
        ' A middle click anywhere on the base image runs ajuste and then the usual completion
        ' step: "Terminado" in Label1 and Timer1 started.
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            ajuste()
            Label1.Text = "Terminado"
            Timer1.Start()
        Else
            ' Colors are picked only while the hand cursor is set. Once picking ends, the cursor
            ' is switched to Arrow, and clicks then do nothing here.
            If PictureBox1.Cursor = Cursors.Hand Then
                chie = False

                ' On the first pick the pattern picture is moved to the base picture's position so
                ' the two start out overlaid.
                If ListBox2.Items.Count = 0 Then PictureBox2.Location = New Point(PictureBox1.Location.X, PictureBox1.Location.Y)
                ' Picking stops at 153 colors, or when Label2 and Label3 show the same text.
                ' Switching to the arrow cursor also stops later clicks from reaching this branch.
                If ListBox2.Items.Count = 153 Or Label2.Text = Label3.Text Then
                    PictureBox1.Cursor = Cursors.Arrow
                Else
                    h = New Bitmap(PictureBox1.Image)
                    ' e.X and e.Y are used as image pixel coordinates. This assumes the image is
                    ' drawn at its own size inside PictureBox1, which the zoom code keeps by
                    ' resizing the image itself.
                    c = h.GetPixel(e.X, e.Y)
                    h.Dispose()
                    For i = 0 To ListBox2.Items.Count - 1
                        If c = CType(ListBox2.Items.Item(i), Color) Then Exit For
                    Next
                    ' The search loop only reaches Count when nothing matched, since a match
                    ' leaves the loop early. Duplicates are never inserted, and a new color goes
                    ' to the top of the list.
                    If i = ListBox2.Items.Count Then
                        carta2.Cursor = Cursors.Hand
                        ListBox2.Items.Insert(0, c)
                        ' This scans the 447 thread entries (0 to 446). It checks the first one
                        ' whose dmc color, found through its name's position in dmcn, equals the
                        ' new color. If none matches, nothing is checked.
                        For j = 0 To 446
                            If CType(ListBox2.Items.Item(0), Color) = dmc(Array.IndexOf(dmcn, listahilos.Items(j).Text)) Then
                                listahilos.Items.Item(j).Checked = True
                                Exit For
                            End If
                        Next
                        Dim anterior As Image = carta2.Image
                        ' The strip is 34 x 3150, which is room for 450 rows of 7 px, well above
                        ' the 153-color cap. The old image is disposed only after the new one is
                        ' in place.
                        carta2.Image = New Bitmap(34, 3150)
                        If anterior IsNot Nothing Then anterior.Dispose()
                        g = Graphics.FromImage(carta2.Image)
                        For i = 0 To ListBox2.Items.Count - 1
                            Using pincel As New SolidBrush(ListBox2.Items.Item(i))
                                ' Row i occupies y = i * 7 to i * 7 + 6. For example, the third
                                ' color (i = 2) fills from y = 14, with a white and a black
                                ' outline drawn over it.
                                g.FillRectangle(pincel, 0, i * 7, 33, 7)
                            End Using
                            g.DrawRectangle(Pens.White, 0, i * 7, 32, 7)
                            g.DrawRectangle(Pens.Black, 1, i * 7 + 1, 32, 7)
                        Next
                        g.Dispose()
                        ' The control is shrunk to just the used rows plus 2 px. With 10 colors
                        ' that is 72 px, so the rest of the 3150-pixel image stays hidden.
                        carta2.Height = ListBox2.Items.Count * 7 + 2
                        patronp()
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "PictureBox1.MouseEnter, Leave y Move"
    Private Sub PictureBox1_MouseEnter1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter, PictureBox2.MouseEnter
        ' Mono sends the wheel to the focused control, so the picture under the pointer takes it.
        CType(sender, Control).Focus()
    End Sub

    Private Sub PictureBox1_MouseLeave1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        ' This hides the color preview that MouseMove shows under the pointer.
        PictureBox10.Visible = False
    End Sub

    Private Sub PictureBox1_MouseMove1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' The pointer is checked against the image size rather than the control size. GetPixel
        ' raises an error for coordinates outside the bitmap.
        If e.X < 0 Or e.X > PictureBox1.Image.Width - 1 Or e.Y < 0 Or e.Y > PictureBox1.Image.Height - 1 Then Exit Sub
        If PictureBox1.Cursor = Cursors.Hand Then
            PictureBox10.Visible = True
            ' PictureBox10 previews the color that a click would pick.
            PictureBox10.BackColor = CType(PictureBox1.Image, Bitmap).GetPixel(e.X, e.Y)
        End If
    End Sub
#End Region

#Region "PictureBox1.MouseWheel"
    Private Sub PictureBox1_MouseWheel1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        If PictureBox1.Enabled = False Then
            Exit Sub
        End If


        Dim zoomen, r As Double
        ' A negative delta enlarges and a positive one halves. A zero delta does neither and only
        ' clears the two menu checks at the end.
        Select Case e.Delta
            Case Is < 0 'Imagen base (PictureBox1 y PictureBox3)
                ' The step is 10 divided by the value in fa.Text, limited to 2. For example, 4
                ' gives 2.5, capped to 2, and 8 gives 1.25. At exactly 10 the step would be 1, so
                ' nothing is done.
                r = CType(fa.Text, Double)
                zoomen = 10 / r
                If zoomen = 1 Then Exit Sub
                If zoomen > 2 Then zoomen = 2
                ' When the original image scaled by r^2 already sits exactly on 18,000,000 pixels,
                ' no further enlargement is done.
                If CInt(PictureBox3.Image.Width * PictureBox3.Image.Height * r ^ 2) = 18000000 Then 'Tamaño limite
                    Exit Sub
                ElseIf PictureBox3.Image.Width * PictureBox3.Image.Height * (zoomen * r) ^ 2 > 18000000 Then
                    ' When the step would pass the cap, it lands exactly on it instead. For a 3000 x
                    ' 2000 image at r = 1, zoomen = sqrt(18000000 / 6000000) = about 1.732.
                    zoomen = Math.Sqrt(18000000 / PictureBox3.Image.Width / PictureBox3.Image.Height) / r
                End If

                zoom3("Ampliando la imagen base...", PictureBox3, PictureBox1, zoomen, Panel1, hs, vs, -1, -1)
                If PictureBox2.Enabled = True Then
                    zoom3("Ampliando la imagen del patrón...", PictureBox4, PictureBox2, 1, Panel2, hs1, vs1, -1, -1) 'Imagen del diseño (PictureBox2 y PictureBox4)
                End If
                AjustarAMarcoToolStripMenuItem2.Checked = False
                TamañoRealToolStripMenuItem3.Checked = False
                Label1.Text = "Terminado"
                Timer1.Start()
            Case Is > 0
                ' Reduction is refused once either picture is under 4 px in width or height, so
                ' halving cannot shrink one to nothing.
                If PictureBox1.Width < 4 Or PictureBox1.Height < 4 Or PictureBox2.Width < 4 Or PictureBox2.Height < 4 Then
                    MsgBox("Zoom demasiado pequeño", MsgBoxStyle.Information)
                    Exit Sub
                End If
                zoom3("Reduciendo la imagen base...", PictureBox3, PictureBox1, 0.5, Panel1, hs, vs, -1, -1)  'Imagen base (PictureBox1 y PictureBox3)
                If PictureBox2.Enabled = True Then
                    zoom3("Reduciendo la imagen del patrón...", PictureBox4, PictureBox2, 1, Panel2, hs1, vs1, -1, -1) 'Imagen del diseño (PictureBox2 y PictureBox4)
                End If
                Label1.Text = "Terminado"
                Timer1.Start()
        End Select
        AjustarAMarcoToolStripMenuItem2.Checked = False
        TamañoRealToolStripMenuItem3.Checked = False
    End Sub
#End Region

#Region "PictureBox2 MouseDown, MouseMove, MouseWhell"
    Private Sub PictureBox2_MouseDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown
        ' While transparencia is set, clicks on the pattern neither adjust nor remove colors.
        If transparencia = True Then
            Exit Sub
        End If
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            ajuste()
            Label1.Text = "Terminado"
            Timer1.Start()
        Else


            If e.X < 0 Or e.X > PictureBox2.Image.Width - 1 Or e.Y < 0 Or e.Y > PictureBox2.Image.Height - 1 Then Exit Sub

            Dim c As Color
            Dim g As Graphics
            Dim i, j As Integer
            ' Removal is done only with three or more colors, so this path never leaves fewer than
            ' two. With exactly two, a click does nothing.
            If ListBox2.Items.Count > 2 Then
                Dim anterior As Image = carta2.Image
                ' The strip is sized for the count before removal, so it keeps one spare 7 px row.
                ' The visible height is corrected further down.
                carta2.Image = New Bitmap(34, ListBox2.Items.Count * 7 + 2)
                If anterior IsNot Nothing Then anterior.Dispose()
                c = CType(PictureBox2.Image, Bitmap).GetPixel(e.X, e.Y)
                g = Graphics.FromImage(carta2.Image)
                For j = 0 To 446
                    ' Clearing the check uses the same dmc and dmcn lookup as picking, so the
                    ' thread that was checked when the color was added is unchecked again.
                    If c = dmc(Array.IndexOf(dmcn, listahilos.Items(j).Text)) Then
                        listahilos.Items.Item(j).Checked = False
                        Exit For
                    End If
                Next
                ' Remove deletes the first equal entry. If the clicked color is not in the list,
                ' nothing is removed, but the strip is still redrawn and patronp still runs.
                ListBox2.Items.Remove(c)
                For i = 0 To ListBox2.Items.Count - 1
                    Using pincel As New SolidBrush(ListBox2.Items.Item(i))
                        g.FillRectangle(pincel, 0, i * 7, 33, 7)
                    End Using
                    g.DrawRectangle(Pens.White, 0, i * 7, 32, 7)
                    g.DrawRectangle(Pens.Black, 1, i * 7 + 1, 32, 7)
                Next
                g.Dispose()
                carta2.Height = ListBox2.Items.Count * 7 + 2
                patronp()
            End If
        End If
    End Sub

    Private Sub PictureBox2_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseMove
        If e.X < 0 Or e.X > PictureBox2.Image.Width - 1 Or e.Y < 0 Or e.Y > PictureBox2.Image.Height - 1 Then
            Exit Sub
        End If
        ' This is the same bounded preview as for the base image, but sampled from the pattern
        ' bitmap.
        If PictureBox2.Cursor = Cursors.Hand Then
            PictureBox10.Visible = True
            PictureBox10.BackColor = CType(PictureBox2.Image, Bitmap).GetPixel(e.X, e.Y)
        End If
    End Sub

    Private Sub PictureBox2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseWheel
        ' The gate is PictureBox1.Enabled, not PictureBox2.Enabled, so wheel zoom over the pattern
        ' needs a loaded base image.
        If PictureBox1.Enabled = False Then
            Exit Sub
        End If

        Select Case e.Delta
            Case Is < 0
                ' This doubles both sides and multiplies by 4, which means 16 x W x H. Enlarging
                ' is refused once PictureBox1 exceeds 6,250,000 pixels; for example, 2500 x 2500
                ' is still allowed. Unlike the base image's wheel, the step here is always 2.
                If PictureBox1.Width * 2 * PictureBox1.Height * 2 * 4 > 100000000 Then
                    MsgBox("No se puede ampliar más", MsgBoxStyle.Information)
                    Exit Sub
                End If
                zoom3("Ampliando la imagen base...", PictureBox3, PictureBox1, 2, Panel1, hs, vs, -1, -1)   'Imagen base (PictureBox1 y PictureBox3)
                If PictureBox2.Enabled = True Then
                    zoom3("Ampliando la imagen del patrón...", PictureBox4, PictureBox2, 1, Panel2, hs1, vs1, -1, -1) 'Imagen del diseño (PictureBox2 y PictureBox4)
                End If
                Label1.Text = "Terminado"
                Timer1.Start()
            Case Is > 0
                If PictureBox1.Width < 4 Or PictureBox1.Height < 4 Or PictureBox2.Width < 4 Or PictureBox2.Height < 4 Then
                    MsgBox("Zoom demasiado pequeño", MsgBoxStyle.Information)
                    Exit Sub
                End If
                zoom3("Reduciendo la imagen base...", PictureBox3, PictureBox1, 0.5, Panel1, hs, vs, -1, -1)
                If PictureBox2.Enabled = True Then
                    zoom3("Reduciendo la imagen del patrón...", PictureBox4, PictureBox2, 1, Panel2, hs1, vs1, -1, -1)
                End If
                Label1.Text = "Terminado"
                Timer1.Start()
        End Select

        AjustarAMarcoToolStripMenuItem2.Checked = False
        TamañoRealToolStripMenuItem3.Checked = False
    End Sub
#End Region

#Region "prefijo.LostFocus"
    Private Sub prefijo_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles prefijo.LostFocus
        ' An empty prefix is replaced by "AH-", so both save dialogs always start from a non-empty
        ' name. The box is also disabled and CheckBox6 cleared.
        If prefijo.Text = "" Then
            prefijo.Text = "AH-"
            prefijo.Enabled = False
            CheckBox6.Checked = False
        End If
    End Sub
#End Region

#Region "Reducir zoom y Salir y Enter"
    Private Sub ReducirZoomToolStripMenuItem1_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReducirZoomToolStripMenuItem1.Click
        ' This menu item does the same as a positive wheel step: the 4 px floor, then halving of
        ' the base image and a redraw of the pattern.
        If PictureBox1.Width < 4 Or PictureBox1.Height < 4 Or PictureBox2.Width < 4 Or PictureBox2.Height < 4 Then
            MsgBox("Zoom demasiado pequeño", MsgBoxStyle.Information)
            Exit Sub
        End If
        zoom3("Reduciendo la imagen base...", PictureBox3, PictureBox1, 0.5, Panel1, hs, vs, -1, -1)
        If PictureBox2.Enabled = True Then
            zoom3("Reduciendo la imagen del patrón...", PictureBox4, PictureBox2, 1, Panel2, hs1, vs1, -1, -1)
        End If
        AjustarAMarcoToolStripMenuItem2.Checked = False
        TamañoRealToolStripMenuItem3.Checked = False
        Label1.Text = "Terminado"
        Timer1.Start()
    End Sub

    Private Sub SalirToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem2.Click
        ' Only Yes closes the program. No and Cancel both leave it running.
        If MsgBox("Desea realmente salir del programa?", MsgBoxStyle.YesNoCancel, "Salir de Evrira") = vbYes Then
            Application.Exit()
        End If
    End Sub

    Private Sub tab11_Enter1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab11.Enter
        Barra.Visible = True
    End Sub
#End Region

#Region "TamañoRealToolStripMenuItem3"
    Private Sub TamañoRealToolStripMenuItem3_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TamañoRealToolStripMenuItem3.Click
        ' This acts only when real size is not already active. It also marks real size as active,
        ' which the zoom handlers undo by clearing both checks.
        If TamañoRealToolStripMenuItem3.Checked = False Then
            AjustarAMarcoToolStripMenuItem2.Checked = False
            TamañoRealToolStripMenuItem3.Checked = True
            ' The factor is the original width over the displayed width. For example, a 1200 px
            ' original shown at 300 px gives 4, bringing PictureBox1 back to the original size.
            zoom3("Dibujando a tamaño real la imagen original...", PictureBox3, PictureBox1, PictureBox3.Image.Width / PictureBox1.Image.Width, Panel1, hs, vs, -1, -1)
            If PictureBox2.Enabled = True Then
                zoom3("Dibujando el patrón a tamaño de la imagen original...", PictureBox4, PictureBox2, 1, Panel2, hs1, vs1, -1, -1)
            End If
            Label1.Text = "Terminado"
            Timer1.Start()
        End If
    End Sub
#End Region

End Class
