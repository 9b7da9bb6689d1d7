' Renders one printable sheet of a stitch chart from the colour grid imagenpatron into a fresh
' 1043 x 1475 bitmap shown in PictureBox11, and keeps several scroll bars and picture boxes in
' step. The horizontal page control trac and the vertical control tracv pick the page: trac runs
' from 1 across, tracv holds negative values so that -1 is the top row of pages, and trac.Maximum
' is a separate symbol sheet with thread totals. Both page handlers repeat the same scale,
' page-size and colour-table rules, and each calls dib for every cell, so a change to one rule has
' to be made in both. Each cell is 25 units wide, scaled by escala from the mm3, mm4 and mm5 menu
' choices, with a 59 x 50 pixel margin for the row and column labels.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub trac_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trac.Scroll
        Me.Cursor = Cursors.WaitCursor

        ' The new bitmap is put in the picture box before the old image is disposed, so the box
        ' never holds a disposed image during a repaint.
        Dim bit As New Bitmap(1043, 1475)
        Dim anterior As Image = PictureBox11.Image
        PictureBox11.Image = bit
        If anterior IsNot Nothing Then anterior.Dispose()

        ' From here on, all drawing is shifted 59 right and 50 down, so labels at negative
        ' coordinates fall into the margin and the white fill starts at -59, -50 to cover the
        ' whole bitmap.
        Dim g As Graphics = Graphics.FromImage(PictureBox11.Image)
        g.TranslateTransform(59, 50)
        g.FillRectangle(Brushes.White, -59, -50, bit.Width + 1, bit.Height + 1)

        Dim escala As Single
        If mm5.Checked = True Then
            escala = 1
        ElseIf mm4.Checked = True Then
            escala = 0.8
        ElseIf mm3.Checked = True Then
            escala = 0.6
        Else
            escala = 0.5
        End If
        ' Cells per page grow as the scale shrinks: at 1 there are 37 x 55, at 0.8 there are 46 x
        ' 68, at 0.6 there are 61 x 91, and at 0.5 there are 74 x 110. A full page therefore
        ' always covers about 925 x 1375 units.
        Dim ny As Integer = Int(55 / escala)
        Dim nx As Integer = Int(37 / escala)

        ' The size of PictureBox4's image is used as the pattern's column and row count when
        ' sizing the last partial page.
        Dim altoreal As Integer = PictureBox4.Image.Height
        Dim anchoreal As Integer = PictureBox4.Image.Width

        Dim i As Integer
        Dim j As Integer
        Dim x As Integer, y As Integer

        Dim rx As Integer
        ' Only the last grid page across (trac.Maximum - 1) can be partial. A width of 100 with nx
        ' 37 leaves 26 columns, so rx is 25. A width that divides exactly keeps a full page.
        If trac.Value = trac.Maximum - 1 Then
            If anchoreal Mod nx = 0 Then
                rx = nx - 1
            Else
                rx = (anchoreal Mod nx) - 1
            End If
        Else
            rx = nx - 1
        End If
        Dim ry As Integer
        ' tracv.Minimum is the bottom row of pages, the only one that can be short. With a height
        ' of 120 and ny 55, 120 mod 55 is 10, so ry is 9.
        If tracv.Value = tracv.Minimum Then
            If altoreal Mod ny = 0 Then
                ry = ny - 1
            Else
                ry = (altoreal Mod ny) - 1
            End If
        Else
            ry = ny - 1
        End If

        ' The second pen alternates with black in the dashed grid lines drawn by dib. It is white
        ' when cells are colour-filled, so the dashes show against dark fills, and black
        ' otherwise, which gives solid lines.
        Dim grp As Pen
        If ToolStripMenuItem24.Checked = True Then
            grp = Pens.White
        Else
            grp = Pens.Black
        End If

        'creao tabla de colores
        Dim tabla = imagenpatron.Cast(Of Object).Where(Function(c) c.A <> 0).Distinct().ToArray
        ' indice is a cell colour's position among the distinct opaque colours. Its symbols sit at
        ' indice*2 and indice*2+1 in ImageList1.
        Dim indice As Integer
        If trac.Value < trac.Maximum Then
            Label7.Visible = False
            ' Moves the Label7 marker over the PictureBox12 thumbnail to the page's top-left cell,
            ' converting cell counts to thumbnail pixels by the ratio of displayed size to image
            ' size.
            Label7.Location = New Point((trac.Value - 1) * nx * PictureBox12.Width / PictureBox12.Image.Width + PictureBox12.Location.X, (-tracv.Value - 1) * ny * PictureBox12.Height / PictureBox12.Image.Height + PictureBox12.Location.Y)
            For i = 0 To rx
                For j = 0 To ry
                    ' Absolute pattern cell. For example, page 2 across with nx 37 starts at
                    ' column 37.
                    x = i + (trac.Value - 1) * nx
                    y = j + (-tracv.Value - 1) * ny
                    ' Numbers are written only along the top row and left column of the page, and
                    ' only every tenth absolute index. Labels are drawn before scaling, so their
                    ' positions multiply by escala by hand.
                    If j = 0 Then
                        If (x) Mod 10 = 0 Then
                            g.DrawString((x).ToString, Label8.Font, Brushes.Black, CInt(i * 25 * escala - 5 * Len((x).ToString)), -15)
                        End If
                    End If
                    If i = 0 Then
                        If (y) Mod 10 = 0 Then
                            g.DrawString((y).ToString, Label8.Font, Brushes.Black, -25, CInt(j * 25 * escala - 7))
                        End If
                    End If
                    ' The scale is applied for one cell and undone at the end of the cell, so the
                    ' labels drawn at the start of the next cell stay in unscaled page units.
                    g.ScaleTransform(escala, escala)

                    If ToolStripMenuItem24.Checked = True Then
                        Using pincel As New SolidBrush(imagenpatron(x, y))
                            g.FillRectangle(pincel, i * 25, j * 25, 25, 25)
                        End Using
                    End If
                    dib(x, y, i, j, g, grp)
                    indice = Array.IndexOf(tabla, imagenpatron(x, y))

                    ' A fully transparent cell keeps only its grid lines, with no fill or symbol.
                    If imagenpatron(x, y).A = 0 Then 'cuadrado =0 ? vacio
                    Else
                        If ToolStripMenuItem23.Checked = True And indice <> -1 Then
                            If ToolStripMenuItem24.Checked = True Then
                                ' The brightness test sums R, G and B against 402. White (765)
                                ' takes the even symbol and a mid grey of 128 each (384) takes the
                                ' odd one. Without a fill, the even symbol is always used.
                                If CInt(imagenpatron(x, y).R) + imagenpatron(x, y).G + imagenpatron(x, y).B > 196 * 2 + 10 Then
                                    g.DrawImage(ImageList1.Images(indice * 2), i * 25, j * 25)
                                Else
                                    g.DrawImage(ImageList1.Images(indice * 2 + 1), i * 25, j * 25)
                                End If
                            Else
                                g.DrawImage(ImageList1.Images(indice * 2), i * 25, j * 25)
                            End If
                        End If
                    End If
                    g.ScaleTransform(1 / escala, 1 / escala)
                Next
            Next
            ' The second number in the page title is -tracv.Value, so the top row of pages reads
            ' as 1.
            g.DrawString("Hoja " + trac.Value.ToString + "." + (-tracv.Value).ToString, Label8.Font, Brushes.Black, 0, -29)
            ' Vertical paging is turned back on here, because the symbol sheet turns it off.
            tracv.Enabled = True
            Label7.Visible = True
            Label7.Refresh()
            ' The border matches the cells actually drawn. A full page at scale 1 gives 37*25 by
            ' 55*25, which is 925 x 1375.
            g.DrawRectangle(Pens.Black, 0, 0, (rx + 1) * escala * 25, (ry + 1) * escala * 25)
        Else
            g.DrawString("m. = metros de hilo     @ = nº de madejas de 8 m     Cálculo realizado para Aida 14 (5,5 puntos/cm) con el hilo entero (6 hebras)     Numeración DMC", Label8.Font, Brushes.Black, 25, 1320)
            ' The sheet count multiplies rows of pages (-tracv.Minimum) by pages across, excluding
            ' the symbol sheet at trac.Maximum.
            g.DrawString(tabla.Count.ToString + " Colores           " + imagenpatron.GetLength(0).ToString + " x " + imagenpatron.GetLength(1).ToString + " Puntos              " + (-tracv.Minimum * (trac.Maximum - 1)).ToString + " Hojas", Label8.Font, Brushes.Black, 25, 1350)
            ' Holds one stitch count per entry of tabla.
            Dim contapuntos(tabla.Count - 1) As Integer
            Dim c As Integer

            ' Every cell of the whole pattern is scanned once for each colour, so the time grows
            ' with colours times cells.
            For c = 0 To tabla.Count - 1
                For i = 0 To imagenpatron.GetLength(0) - 1
                    For j = 0 To imagenpatron.GetLength(1) - 1
                        If imagenpatron(i, j) = CType(tabla(c), Color) Then
                            contapuntos(c) = contapuntos(c) + 1
                        End If
                    Next
                Next
            Next
            Dim textomadejas As String
            Dim madejas As Single
            For c = 0 To tabla.Count - 1
                If tabla(c).A <> 0 Then
                    If ToolStripMenuItem24.Checked = True Then
                        ' Legend entries stack in columns of 26, 50 units apart, and each further
                        ' column is shifted 150 units. For example, c = 27 lands in column 1, row
                        ' 1, at x 175 and y 75.
                        g.FillRectangle(New SolidBrush(tabla(c)), 25 + 150 * (c \ 26), 25 + (c Mod 26) * 50, 25, 25)
                    End If
                    g.DrawRectangle(Pens.Black, 25 + 150 * (c \ 26), 25 + (c Mod 26) * 50, 25, 25)
                    ' The colour's name comes from dmcn at the index where the same colour appears
                    ' in dmc, so the two arrays must stay aligned.
                    g.DrawString(dmcn(Array.IndexOf(dmc, tabla(c))), fa.Font, Brushes.Black, 50 + 150 * Int(c / 26), 28 + (c Mod 26) * 50)
                    ' Thread length uses 0.88 cm per stitch, rounded to whole centimetres before
                    ' dividing by 100. For example, 1000 stitches gives 880 / 100, which is 8.8 m.
                    g.DrawString(CStr(CInt(contapuntos(c) * 0.88) / 100) + " m.", Label8.Font, Brushes.Black, 100 + 150 * Int(c / 26), 19 + (c Mod 26) * 50)
                    g.DrawString(contapuntos(c).ToString + " ptos", Label8.Font, Brushes.Black, 100 + 150 * Int(c / 26), 45 + (c Mod 26) * 50)
                    ' Skeins are metres divided by 8. 8.8 m gives 1.1 skeins.
                    madejas = ((contapuntos(c) * 0.88 / 100) / 8)
                    textomadejas = ""
                    ' The fraction is rounded up to the next quarter, and anything above .75
                    ' becomes the next whole number. 1.1 gives "1+1/4 @" and 1.8 gives "2 @". An
                    ' exact whole value such as 2.0 also falls into the first case and gives
                    ' "2+1/4 @".
                    If madejas <= Int(madejas) + 0.25 Then
                        textomadejas = Int(madejas).ToString + "+1/4 @"
                    ElseIf madejas > Int(madejas) + 0.25 And madejas <= Int(madejas) + 0.5 Then
                        textomadejas = Int(madejas).ToString + "+1/2 @"
                    ElseIf madejas > Int(madejas) + 0.5 And madejas <= Int(madejas) + 0.75 Then
                        textomadejas = Int(madejas).ToString + "+3/4 @"
                    ElseIf madejas > Int(madejas) + 0.75 Then
                        textomadejas = (Int(madejas) + 1).ToString + " @"
                    End If
                    g.DrawString(textomadejas, Label8.Font, Brushes.Black, 100 + 150 * Int(c / 26), 32 + (c Mod 26) * 50)

                    ' Symbol choice follows the same brightness rule and ImageList1 pairing as the
                    ' grid cells, using the legend position c as the index.
                    If ToolStripMenuItem23.Checked = True Then
                        If ToolStripMenuItem24.Checked = True Then
                            If CInt(tabla(c).R) + CInt(tabla(c).G) + CInt(tabla(c).B) > 196 * 2 + 10 Then
                                g.DrawImage(ImageList1.Images(c * 2), 25 + 150 * (c \ 26), 25 + (c Mod 26) * 50)
                            Else
                                g.DrawImage(ImageList1.Images(c * 2 + 1), 25 + 150 * (c \ 26), 25 + (c Mod 26) * 50)
                            End If
                        Else
                            g.DrawImage(ImageList1.Images(c * 2), 25 + 150 * (c \ 26), 25 + (c Mod 26) * 50)
                        End If
                    End If
                Else
                    g.DrawString("Patrón con fondo", Label8.Font, Brushes.Black, 20 + 150 * Int(c / 26), 19 + (c Mod 26) * 50)
                    g.DrawString("Transparente", Label8.Font, Brushes.Black, 20 + 150 * Int(c / 26), 34 + (c Mod 26) * 50)
                End If
            Next
            ' The symbol sheet has no vertical pages, so the vertical control is turned off while
            ' it is shown.
            tracv.Enabled = False
            Label7.Visible = False
            ' The frame matches a full page at scale 1, which is 925 x 1375.
            g.DrawRectangle(Pens.Black, 0, 0, 925, 1375)
        End If
        ' The header image and a fixed caption text beside it are drawn at the top right of every
        ' sheet.
        g.DrawImage(PictureBox18.Image, 780, -38)
        g.DrawString("www.puntocruz.example", Label8.Font, Brushes.Black, 810, -29)
        ' The footer logo, the three text boxes and the date are printed along the bottom margin
        ' only when their controls are enabled, each at a fixed x position.
        If PictureBox8.Enabled = True Then
            g.DrawImage(PictureBox8.Image, 5, bit.Height - 90)
        End If
        If texto1.Enabled = True Then
            g.DrawString(texto1.Text, texto1.Font, Brushes.Black, 40, bit.Height - 90)
        End If
        If texto2.Enabled = True Then
            g.DrawString(texto2.Text, texto2.Font, Brushes.Black, 320, bit.Height - 90)
        End If
        If texto3.Enabled = True Then
            g.DrawString(texto3.Text, texto3.Font, Brushes.Black, 542, bit.Height - 90)
        End If
        If DateTimePicker1.Enabled = True Then
            g.DrawString(DateTimePicker1.Text, DateTimePicker1.Font, Brushes.Black, 750, bit.Height - 90)
        End If
        g.Dispose()
        PictureBox11.Refresh()

        ' The caption uses the same page numbering as the sheet title, with the last page across
        ' named as the symbol sheet.
        If trac.Value = trac.Maximum Then
            Label6.Text = "Hoja de signos"
        Else
            Label6.Text = "Hoja " + trac.Value.ToString + "." + (-tracv.Value).ToString
        End If

        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Draws the top and left edges of one 25-unit cell at local position t, s. Each edge is a
    ''' dashed line: black on 0-3, 8-11 and 16-19, and pen c on 4-7, 12-15 and 20-24. The absolute
    ''' indices tt and ss decide the thicker lines.
    ''' </summary>
    Private Sub dib(ByVal tt As Integer, ByVal ss As Integer, ByVal t As Integer, ByVal s As Integer, ByVal p As Graphics, ByVal c As Pen)

        ' Every tenth absolute column gets two more dashed lines just left of the edge, at -1 and
        ' -2, which makes a thicker line. The check uses tt rather than t, so the thick lines
        ' follow the pattern and not the page.
        If tt Mod 10 = 0 Then
            p.DrawLine(Pens.Black, t * 25 - 2, s * 25, t * 25 - 2, s * 25 + 3)
            p.DrawLine(Pens.Black, t * 25 - 2, s * 25 + 8, t * 25 - 2, s * 25 + 11)
            p.DrawLine(Pens.Black, t * 25 - 2, s * 25 + 16, t * 25 - 2, s * 25 + 19)
            p.DrawLine(c, t * 25 - 2, s * 25 + 4, t * 25 - 2, s * 25 + 7)
            p.DrawLine(c, t * 25 - 2, s * 25 + 12, t * 25 - 2, s * 25 + 15)
            p.DrawLine(c, t * 25 - 2, s * 25 + 20, t * 25 - 2, s * 25 + 24)

            p.DrawLine(Pens.Black, t * 25 - 1, s * 25, t * 25 - 1, s * 25 + 3)
            p.DrawLine(Pens.Black, t * 25 - 1, s * 25 + 8, t * 25 - 1, s * 25 + 11)
            p.DrawLine(Pens.Black, t * 25 - 1, s * 25 + 16, t * 25 - 1, s * 25 + 19)
            p.DrawLine(c, t * 25 - 1, s * 25 + 4, t * 25 - 1, s * 25 + 7)
            p.DrawLine(c, t * 25 - 1, s * 25 + 12, t * 25 - 1, s * 25 + 15)
            p.DrawLine(c, t * 25 - 1, s * 25 + 20, t * 25 - 1, s * 25 + 24)
        End If
        ' The same thickening is applied above the edge for every tenth absolute row.
        If ss Mod 10 = 0 Then
            p.DrawLine(Pens.Black, t * 25, s * 25 - 2, t * 25 + 3, s * 25 - 2)
            p.DrawLine(Pens.Black, t * 25 + 8, s * 25 - 2, t * 25 + 11, s * 25 - 2)
            p.DrawLine(Pens.Black, t * 25 + 16, s * 25 - 2, t * 25 + 19, s * 25 - 2)
            p.DrawLine(c, t * 25 + 4, s * 25 - 2, t * 25 + 7, s * 25 - 2)
            p.DrawLine(c, t * 25 + 12, s * 25 - 2, t * 25 + 15, s * 25 - 2)
            p.DrawLine(c, t * 25 + 20, s * 25 - 2, t * 25 + 24, s * 25 - 2)

            p.DrawLine(Pens.Black, t * 25, s * 25 - 1, t * 25 + 3, s * 25 - 1)
            p.DrawLine(Pens.Black, t * 25 + 8, s * 25 - 1, t * 25 + 11, s * 25 - 1)
            p.DrawLine(Pens.Black, t * 25 + 16, s * 25 - 1, t * 25 + 19, s * 25 - 1)
            p.DrawLine(c, t * 25 + 4, s * 25 - 1, t * 25 + 7, s * 25 - 1)
            p.DrawLine(c, t * 25 + 12, s * 25 - 1, t * 25 + 15, s * 25 - 1)
            p.DrawLine(c, t * 25 + 20, s * 25 - 1, t * 25 + 24, s * 25 - 1)
        End If

        ' The ordinary left edge of the cell.
        p.DrawLine(Pens.Black, t * 25, s * 25, t * 25, s * 25 + 3)
        p.DrawLine(Pens.Black, t * 25, s * 25 + 8, t * 25, s * 25 + 11)
        p.DrawLine(Pens.Black, t * 25, s * 25 + 16, t * 25, s * 25 + 19)
        p.DrawLine(c, t * 25, s * 25 + 4, t * 25, s * 25 + 7)
        p.DrawLine(c, t * 25, s * 25 + 12, t * 25, s * 25 + 15)
        p.DrawLine(c, t * 25, s * 25 + 20, t * 25, s * 25 + 24)

        ' The ordinary top edge of the cell. The right and bottom edges come from the next cells
        ' or from the page border.
        p.DrawLine(Pens.Black, t * 25, s * 25, t * 25 + 3, s * 25)
        p.DrawLine(Pens.Black, t * 25 + 8, s * 25, t * 25 + 11, s * 25)
        p.DrawLine(Pens.Black, t * 25 + 16, s * 25, t * 25 + 19, s * 25)
        p.DrawLine(c, t * 25 + 4, s * 25, t * 25 + 7, s * 25)
        p.DrawLine(c, t * 25 + 12, s * 25, t * 25 + 15, s * 25)
        p.DrawLine(c, t * 25 + 20, s * 25, t * 25 + 24, s * 25)
    End Sub

    ''' <summary>
    ''' Redraws the current grid page after a vertical page change, with the same scale,
    ''' partial-page and colour-table rules as the grid branch of trac_Scroll. It always draws a
    ''' grid page and does not check for the symbol sheet.
    ''' </summary>
    Private Sub tracv_Scroll1(ByVal sender As Object, ByVal e As System.EventArgs) Handles tracv.Scroll
        Me.Cursor = Cursors.WaitCursor
        Dim bit As New Bitmap(1043, 1475)
        Dim anterior As Image = PictureBox11.Image
        PictureBox11.Image = bit
        If anterior IsNot Nothing Then anterior.Dispose()

        Dim g As Graphics = Graphics.FromImage(PictureBox11.Image)

        g.TranslateTransform(59, 50)

        g.FillRectangle(Brushes.White, -59, -50, bit.Width + 1, bit.Height + 1)

        Dim escala As Single
        If mm5.Checked = True Then
            escala = 1
        ElseIf mm4.Checked = True Then
            escala = 0.8
        ElseIf mm3.Checked = True Then
            escala = 0.6
        Else
            escala = 0.5
        End If
        Dim ny As Integer = Int(55 / escala)
        Dim nx As Integer = Int(37 / escala)

        Dim altoreal As Integer = PictureBox4.Image.Height
        Dim anchoreal As Integer = PictureBox4.Image.Width

        Dim i As Integer
        Dim j As Integer
        Dim x As Integer, y As Integer

        Dim rx As Integer
        If trac.Value = trac.Maximum - 1 Then
            If anchoreal Mod nx = 0 Then
                rx = nx - 1
            Else
                rx = (anchoreal Mod nx) - 1
            End If
        Else
            rx = nx - 1
        End If
        Dim ry As Integer
        If tracv.Value = tracv.Minimum Then
            If altoreal Mod ny = 0 Then
                ry = ny - 1
            Else
                ry = (altoreal Mod ny) - 1
            End If
        Else
            ry = ny - 1
        End If

        Dim grp As Pen
        If ToolStripMenuItem24.Checked = True Then
            grp = Pens.White
        Else
            grp = Pens.Black
        End If
        'creao tabla de colores

        Dim tabla = imagenpatron.Cast(Of Object).Where(Function(c) c.A <> 0).Distinct().ToArray

        Label7.Visible = False
        ' Repositions the thumbnail marker for the new page row, using the same scaling as in
        ' trac_Scroll.
        Label7.Location = New Point((trac.Value - 1) * nx * PictureBox12.Width / PictureBox12.Image.Width + PictureBox12.Location.X, (-tracv.Value - 1) * ny * PictureBox12.Height / PictureBox12.Image.Height + PictureBox12.Location.Y)
        For i = 0 To rx
            For j = 0 To ry
                x = i + (trac.Value - 1) * nx
                y = j + (-tracv.Value - 1) * ny
                If j = 0 Then
                    If (x) Mod 10 = 0 Then
                        g.DrawString((x).ToString, Label8.Font, Brushes.Black, CInt(i * 25 * escala - 5 * Len((x).ToString)), -15)
                    End If
                End If
                If i = 0 Then
                    If (y) Mod 10 = 0 Then
                        g.DrawString((y).ToString, Label8.Font, Brushes.Black, -25, CInt(j * 25 * escala - 7))
                    End If
                End If
                g.ScaleTransform(escala, escala)

                If ToolStripMenuItem24.Checked = True Then
                    Using pincel As New SolidBrush(imagenpatron(x, y))
                        g.FillRectangle(pincel, i * 25, j * 25, 25, 25)
                    End Using
                End If
                dib(x, y, i, j, g, grp)
                ' Transparent cells get only grid lines. For other cells, the symbol index comes
                ' from the cell's position in the opaque colour table.
                If imagenpatron(x, y).A = 0 Then 'entrecuadrado =0 ? vacio
                Else
                    Dim indice As Integer = Array.IndexOf(tabla, imagenpatron(x, y))
                    If ToolStripMenuItem23.Checked = True Then
                        If ToolStripMenuItem24.Checked = True Then
                            If CInt(imagenpatron(x, y).R) + imagenpatron(x, y).G + imagenpatron(x, y).B > 196 * 2 + 10 Then
                                g.DrawImage(ImageList1.Images(indice * 2), i * 25, j * 25)
                            Else
                                g.DrawImage(ImageList1.Images(indice * 2 + 1), i * 25, j * 25)
                            End If
                        Else
                            g.DrawImage(ImageList1.Images(indice * 2), i * 25, j * 25)
                        End If
                    End If
                End If
                g.ScaleTransform(1 / escala, 1 / escala)
            Next
        Next
        Label7.Visible = True
        Label7.Refresh()
        ' Here the header, title and border are drawn after the grid, whereas trac_Scroll draws
        ' the title and border first. The overlapping parts end up the same either way.
        g.DrawImage(PictureBox18.Image, 780, -38)
        g.DrawString("www.puntocruz.example", Label8.Font, Brushes.Black, 810, -29)
        g.DrawString("Hoja " + trac.Value.ToString + "." + (-tracv.Value).ToString, Label8.Font, Brushes.Black, 0, -29)
        g.DrawRectangle(Pens.Black, 0, 0, (rx + 1) * escala * 25, (ry + 1) * escala * 25)
        If PictureBox8.Enabled = True Then
            g.DrawImage(PictureBox8.Image, 5, bit.Height - 90)
        End If
        If texto1.Enabled = True Then
            g.DrawString(texto1.Text, texto1.Font, Brushes.Black, 40, bit.Height - 90)
        End If
        If texto2.Enabled = True Then
            g.DrawString(texto2.Text, texto2.Font, Brushes.Black, 320, bit.Height - 90)
        End If
        If texto3.Enabled = True Then
            g.DrawString(texto3.Text, texto3.Font, Brushes.Black, 542, bit.Height - 90)
        End If
        If DateTimePicker1.Enabled = True Then
            g.DrawString(DateTimePicker1.Text, DateTimePicker1.Font, Brushes.Black, 750, bit.Height - 90)
        End If
        g.Dispose()
        PictureBox11.Refresh()
        Label6.Text = "Hoja " + trac.Value.ToString + "." + (-tracv.Value).ToString
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Scrolls PictureBox1 to the bar's value. When PictureBox2 is enabled, it and vs1 follow, so
    ''' the two views stay aligned. Setting Value in code does not raise Scroll, so the two handlers
    ''' do not call each other.
    ''' </summary>
    Private Sub vs_Scroll1(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vs.Scroll
        PictureBox1.Location = New Point(PictureBox1.Location.X, vs.Value)
        If PictureBox2.Enabled = True Then
            PictureBox2.Location = New Point(PictureBox2.Location.X, vs.Value)
            vs1.Value = vs.Value
        End If
    End Sub

    ''' <summary>
    ''' Moves both views together and copies the position back to vs, the reverse of vs_Scroll1.
    ''' Unlike vs_Scroll1, it does not check whether PictureBox2 is enabled.
    ''' </summary>
    Private Sub vs1_Scroll1(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vs1.Scroll
        PictureBox2.Location = New Point(PictureBox2.Location.X, vs1.Value)
        PictureBox1.Location = New Point(PictureBox1.Location.X, vs1.Value)
        vs.Value = vs1.Value

    End Sub

    ''' <summary>
    ''' Scrolls the rendered sheet vertically by placing PictureBox11 at the bar's value.
    ''' </summary>
    Private Sub vs2_Scroll1(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vs2.Scroll
        PictureBox11.Location = New Point(PictureBox11.Location.X, vs2.Value)

    End Sub

    ''' <summary>
    ''' Scrolls PictureBox9 vertically in the same way.
    ''' </summary>
    Private Sub VScrollBar1_Scroll1(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        PictureBox9.Location = New Point(PictureBox9.Location.X, VScrollBar1.Value)
    End Sub
End Class
