' Renders one printable page of a cross-stitch chart into PictureBox11 and switches how that page
' is shown. The page is either a grid sheet or, when the horizontal selector trac is at its
' maximum, a legend of colours and thread amounts. A grid sheet is one tile of the colour array
' imagenpatron, chosen by trac (columns) and by the negated value of tracv (rows), at a cell scale
' set by the mm3/mm4/mm5 menu items. The page redraw paints colour fills when ToolStripMenuItem24
' is checked and symbols from ImageList1 when ToolStripMenuItem23 is checked. ImageList1 holds two
' images per distinct colour, indexed in the order of dmc_c. The last two handlers switch the page
' view between actual size with the hs2/vs2 scrollbars and zoom-to-fit.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Redraws the whole page from scratch. The guard below re-checks ToolStripMenuItem24 and skips
    ''' the redraw when neither fills nor symbols are on, so at least one of the two modes always
    ''' stays active.
    ''' </summary>
    Private Sub ToolStripMenuItem24_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem24.Click
        If ToolStripMenuItem24.Checked = False And ToolStripMenuItem23.Checked = False Then
            ToolStripMenuItem24.Checked = True
            Exit Sub
        End If
        Dim bmp As New Bitmap(1043, 1475)
        Dim anterior As Image = PictureBox11.Image
        PictureBox11.Image = bmp
        ' The old page bitmap is disposed only after the PictureBox holds the new one, so the
        ' control never points at a disposed image.
        If anterior IsNot Nothing Then anterior.Dispose()
        Dim g As Graphics = Graphics.FromImage(PictureBox11.Image)
        ' Shifting the origin to (59, 50) leaves a margin for the row and column numbers and the
        ' heading. The white fill below therefore starts at (-59, -50) to cover the full bitmap.
        g.TranslateTransform(59, 50)
        g.FillRectangle(Brushes.White, -59, -50, bmp.Width + 1, bmp.Height + 1)
        Dim c As Pen
        Dim esc As Single
        ' The scale shrinks each 25-unit cell. The number of cells per sheet grows with it: at esc
        ' 0.5, xs = 110 rows and ys = 74 columns, while at esc 1 they are 55 and 37.
        If mm5.Checked = True Then
            esc = 1
        ElseIf mm4.Checked = True Then
            esc = 0.8
        ElseIf mm3.Checked = True Then
            esc = 0.6
        Else
            esc = 0.5
        End If
        Dim xs, ys As Integer
        xs = Int(55 / esc)
        ys = Int(37 / esc)

        Dim tam As Integer
        Dim largo As Integer
        largo = PictureBox4.Image.Height
        tam = PictureBox4.Image.Width

        Dim fm As Integer

        ' fm is the last column index on this sheet. Only the last horizontal sheet is partial.
        ' For example, a width of 100 with ys = 37 gives 100 Mod 37 = 26, so fm = 25. An exact
        ' multiple falls back to a full sheet.
        If trac.Value = trac.Maximum - 1 Then
            If tam Mod ys = 0 Then
                fm = ys - 1
            Else
                fm = (tam Mod ys) - 1
            End If
        Else
            fm = ys - 1
        End If
        Dim fmv As Integer

        ' tracv counts downward with negative values, so its Minimum is the bottom sheet. That
        ' sheet gets the leftover row count in the same way as fm.
        If tracv.Value = tracv.Minimum Then
            If largo Mod xs = 0 Then
                fmv = xs - 1
            Else
                fmv = (largo Mod xs) - 1
            End If
        Else
            fmv = xs - 1
        End If

        If ToolStripMenuItem24.Checked = True Then
            c = Pens.White
        Else
            c = Pens.Black
        End If
        Dim l2 As Integer
        Dim dmc_c() As Object
        ' Distinct non-transparent colours in the pattern. A colour's position in this array
        ' selects its pair of symbol images and its legend slot.
        dmc_c = (From x In imagenpatron Select x Where x.A <> 0 Distinct).ToArray
        Dim i_Color As Integer

        ' Every value below Maximum is a grid sheet, and Maximum itself is the legend page.
        If trac.Value < trac.Maximum Then

            For i = 0 To fm
                For j = 0 To fmv
                    ' These convert on-sheet cell indices to absolute pattern coordinates. For
                    ' example, trac = 2 with ys = 37 makes i = 0 column 37. tracv = -1 is the top
                    ' row band.
                    i_Color = (i + ((trac.Value - 1) * ys))
                    l2 = j + (((-tracv.Value) - 1) * xs)

                    ' Axis numbers are written every 10 cells, along the top for columns and down
                    ' the left for rows.
                    If j = 0 Then
                        If i_Color Mod 10 = 0 Then
                            g.DrawString(CStr(i_Color), Me.Label8.Font, Brushes.Black, CInt(i * 25 * esc - (5 * Len(CStr(i_Color)))), -15)
                        End If
                    End If
                    If i = 0 Then
                        If l2 Mod 10 = 0 Then
                            g.DrawString(CStr(l2), Me.Label8.Font, Brushes.Black, -25, CInt(j * 25 * esc - 7))
                        End If
                    End If
                    ' The scale is applied per cell and undone at the end of the iteration. Text
                    ' and the border are then drawn in unscaled units, while cells use 25-unit
                    ' coordinates.
                    g.ScaleTransform(esc, esc)
                    If Me.ToolStripMenuItem24.Checked = True Then
                        Using pincel As New SolidBrush(Me.imagenpatron(i_Color, l2))
                            g.FillRectangle(pincel, i * 25, j * 25, 25, 25)
                        End Using
                    End If
                    dib(i_Color, l2, i, j, g, c)

                    If Not imagenpatron(i_Color, l2).A = 0 Then
                        Dim p1 As Integer
                        p1 = Array.IndexOf(dmc_c, Me.imagenpatron(i_Color, l2))
                        If ToolStripMenuItem23.Checked = True Then
                            If Me.ToolStripMenuItem24.Checked = True Then
                                ' With fills on, colours whose R+G+B sum exceeds 402 use the even
                                ' image of their pair and the rest use the odd one. With fills
                                ' off, the even image is always used.
                                If CInt(imagenpatron(i_Color, l2).R) + CInt(imagenpatron(i_Color, l2).G) + CInt(imagenpatron(i_Color, l2).B) > 402 Then
                                    g.DrawImage(Me.ImageList1.Images(p1 * 2), i * 25, j * 25)
                                Else
                                    g.DrawImage(Me.ImageList1.Images(p1 * 2 + 1), i * 25, j * 25)
                                End If
                            Else
                                g.DrawImage(Me.ImageList1.Images(p1 * 2), i * 25, j * 25)
                            End If
                        End If
                    End If

                    g.ScaleTransform(1 / esc, 1 / esc)
                Next
            Next


            g.DrawString(("Hoja " & CStr(trac.Value) & "." & CStr(-tracv.Value)), Me.Label8.Font, Brushes.Black, 0, -29)
            ' Places Label7 over the thumbnail in PictureBox12 at this sheet's top-left corner. It
            ' scales pattern coordinates by the ratio of the control size to the image size.
            Me.Label7.Location = New Point(((trac.Value - 1) * ys * Me.PictureBox12.Width) / Me.PictureBox12.Image.Width + Me.PictureBox12.Location.X, ((-tracv.Value) - 1) * xs * Me.PictureBox12.Height / Me.PictureBox12.Image.Height + Me.PictureBox12.Location.Y)
            Me.Label7.Visible = True
            Me.tracv.Enabled = True
            ' The border spans only the cells actually drawn, so a partial last sheet gets a
            ' smaller frame.
            g.DrawRectangle(Pens.Black, 0, 0, (fm + 1) * esc * 25, (fmv + 1) * esc * 25)


        Else
            g.DrawString("m. = metros de hilo     @ = nº de madejas de 8 m     Cálculo realizado para Aida 14 (5,5 puntos/cm) con el hilo entero (6 hebras)     Numeración DMC", Me.Label8.Font, Brushes.Black, 25, 1320)

            ' The sheet count is the number of row bands (-tracv.Minimum) times the number of
            ' column sheets (trac.Maximum - 1).
            g.DrawString(CStr(dmc_c.Count) & " Colores           " & CStr(Me.imagenpatron.GetLength(0)) & " x " & CStr(imagenpatron.GetLength(1)) & " Puntos              " & CStr(-tracv.Minimum * (trac.Maximum - 1)) & " Hojas", Me.Label8.Font, Brushes.Black, 25, 1350)

            Dim Contador(dmc_c.Count - 1) As Integer

            ' Counts the stitches of each colour by scanning the whole pattern once per colour.
            For i = 0 To dmc_c.Count - 1
                For j = 0 To imagenpatron.GetLength(0) - 1
                    For jj = 0 To imagenpatron.GetLength(1) - 1
                        If imagenpatron(j, jj) = CType(dmc_c(i), Color) Then
                            Contador(i) = Contador(i) + 1
                        End If
                    Next
                Next
            Next

            ' The legend holds 26 entries per column, each 50 units high, with columns 150 units
            ' apart. For example, entry 27 sits in the second column, second row.
            For j = 0 To dmc_c.Count - 1
                If ToolStripMenuItem24.Checked = True Then
                    g.FillRectangle(New SolidBrush(CType(dmc_c(j), Color)), CSng(25 + 150 * Int(j / 26)), CSng(25 + (j Mod 26) * 50), 25, 25)
                End If
                g.DrawRectangle(Pens.Black, CSng(25 + 150 * Int(j / 26)), CSng(25 + (j Mod 26) * 50), 25, 25)

                g.DrawString(dmcn(Array.IndexOf(dmc, dmc_c(j))), fa.Font, Brushes.Black, CSng(50 + (150 * Int(j / 26))), CSng(28 + (j Mod 26) * 50))
                ' Thread length uses 0.88 cm per stitch, rounded to centimetres and shown in
                ' metres. For example, 1000 stitches gives 880 / 100 = 8.8 m.
                g.DrawString(CStr(CInt(Contador(j) * 0.88) / 100) & " m.", Me.Label8.Font, Brushes.Black, CSng(100 + (150 * Int(j / 26))), CSng(19 + (j Mod 26) * 50))
                g.DrawString(CStr(Contador(j)) & " ptos", Me.Label8.Font, Brushes.Black, CSng(100 + (150 * Int(j / 26))), CSng(45 + (j Mod 26) * 50))

                ' Skeins of 8 m are rounded up to the next quarter. For example, 8.8 m gives 1.1
                ' skeins, which shows as "1+1/4 @". An exact whole number such as 1.0 still shows
                ' "1+1/4 @" because of the <= test.
                Dim Madejas As Single = Contador(j) * 0.88 / 100 / 8
                Dim txtma As String = ""
                If Madejas <= (Int(Madejas) + 0.25) Then
                    txtma = CStr(Int(Madejas)) & "+1/4 @"
                ElseIf Madejas > (Int(Madejas) + 0.25) And Madejas <= (Int(Madejas) + 0.5) Then
                    txtma = CStr(Int(Madejas)) & "+1/2 @"
                ElseIf Madejas > (Int(Madejas) + 0.5) And Madejas <= (Int(Madejas) + 0.75) Then
                    txtma = CStr(Int(Madejas)) & "+3/4 @"
                ElseIf Madejas > (Int(Madejas) + 0.75) Then
                    txtma = CStr(Int(Madejas) + 1) & " @"
                End If
                g.DrawString(txtma, Me.Label8.Font, Brushes.Black, CSng(100 + (150 * Int(j / 26))), CSng(32 + (j Mod 26) * 50))

                If dmc_c(j).a <> 0 Then
                    If ToolStripMenuItem23.Checked = True Then
                        If ToolStripMenuItem24.Checked = True Then
                            If CInt(dmc_c(j).R) + CInt(dmc_c(j).G) + CInt(dmc_c(j).B) > 402 Then
                                g.DrawImage(Me.ImageList1.Images(j * 2), CSng(25 + 150 * Int(j / 26)), CSng(25 + (j Mod 26) * 50))
                            Else
                                g.DrawImage(Me.ImageList1.Images(j * 2 + 1), CSng(25 + 150 * Int(j / 26)), CSng(25 + (j Mod 26) * 50))
                            End If
                        Else
                            g.DrawImage(Me.ImageList1.Images(j * 2), CSng(25 + 150 * Int(j / 26)), CSng(25 + (j Mod 26) * 50))
                        End If


                    End If
                End If

            Next


            ' Row navigation and the sheet marker have no meaning on the legend page, so both are
            ' turned off here.
            tracv.Enabled = False
            Me.Label7.Visible = False
            g.DrawRectangle(Pens.Black, 0, 0, 925, 1375)
        End If

        g.DrawImage(Me.PictureBox18.Image, 780, -38)
        g.DrawString("www.patrones-punto.example", Me.Label8.Font, Brushes.Black, 810, -29)

        If Me.PictureBox8.Enabled = True Then
            g.DrawImage(Me.PictureBox8.Image, 5, bmp.Height - 90)
        End If
        If Me.texto1.Enabled = True Then
            g.DrawString(Me.texto1.Text, Me.texto1.Font, Brushes.Black, 40, bmp.Height - 90)
        End If
        If Me.texto2.Enabled = True Then
            g.DrawString(Me.texto2.Text, Me.texto2.Font, Brushes.Black, 320, bmp.Height - 90)
        End If
        If Me.texto3.Enabled = True Then
            g.DrawString(Me.texto3.Text, Me.texto3.Font, Brushes.Black, 542, bmp.Height - 90)
        End If
        If Me.DateTimePicker1.Enabled = True Then
            g.DrawString(Me.DateTimePicker1.Text, Me.DateTimePicker1.Font, Brushes.Black, 750, bmp.Height - 90)
        End If
        g.Dispose()
        PictureBox11.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the page at actual size, centred in Panel3. The check states of 25 and 29 are kept
    ''' mutually exclusive.
    ''' </summary>
    Private Sub ToolStripMenuItem25_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem25.Click
        If ToolStripMenuItem25.Checked = True Then Exit Sub
        ToolStripMenuItem25.Checked = True
        ToolStripMenuItem29.Checked = False
        PictureBox11.Dock = DockStyle.None
        PictureBox11.Width = PictureBox11.Image.Width
        PictureBox11.Height = PictureBox11.Image.Height
        Me.PictureBox11.Location = New System.Drawing.Point(Int((-PictureBox11.Width + Me.Panel3.Width) / 2), Int((-PictureBox11.Height + Me.Panel3.Height) / 2))
        PictureBox11.SizeMode = PictureBoxSizeMode.Normal
        ' When the page is wider than the panel, the scrollbar range runs from the negative
        ' overflow up to 0 and starts at the midpoint. For example, a panel 800 wide with a
        ' 1043-wide page gives Minimum -245 and Value -122.
        If PictureBox11.Width > Me.Panel3.Width - 2 Then
            hs2.Maximum = 0
            hs2.Minimum = Me.Panel3.Width - 2 - PictureBox11.Width
            hs2.Value = Int((Me.Panel3.Width - 2 - PictureBox11.Width) / 2)
            hs2.Enabled = True
        Else
            hs2.Enabled = False
        End If
        If PictureBox11.Height > Me.Panel3.Height - 2 Then
            vs2.Maximum = 0
            vs2.Minimum = Me.Panel3.Height - 2 - PictureBox11.Height
            vs2.Value = Int((Me.Panel3.Height - 2 - PictureBox11.Height) / 2)
            vs2.Enabled = True
        Else
            vs2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fit mode docks the picture and lets Zoom scale it, so the scrollbars are disabled.
    ''' </summary>
    Private Sub ToolStripMenuItem29_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem29.Click
        If ToolStripMenuItem29.Checked = True Then Exit Sub
        ToolStripMenuItem29.Checked = True
        ToolStripMenuItem25.Checked = False
        PictureBox11.Dock = DockStyle.Fill
        PictureBox11.SizeMode = PictureBoxSizeMode.Zoom
        hs2.Enabled = False
        vs2.Enabled = False
    End Sub

End Class
