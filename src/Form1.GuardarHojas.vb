' Renders the printable pages of a cross-stitch chart into PictureBox11's image and saves them as
' PNG files, and also holds the menu handlers that start a save or choose how many colours the
' pattern uses. guardar1 draws one page. It first moves the two trackbars to the requested page,
' and from their values, the zoom menu items and the colour grid imagenpatron it derives the
' page's cells, rulers, symbols or legend. Trac values below trac.Maximum are pattern pages, and
' the value trac.Maximum is the legend page. Saving the legend page also writes the source image
' and, optionally, the embroidery preview. Before each save, the target name is compared with the
' file open in Abrir, and on a match the method shows a message and returns without saving.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Guardar"
    ''' <summary>
    ''' Draws and saves page tt (column) by ss (row), both starting at 1; archivo is the path prefix
    ''' that every output file name is built on.
    ''' </summary>
    Private Sub guardar1(ByVal tt As Integer, ByVal ss As Integer, ByVal archivo As String)
        Dim h As Integer
        Dim n As Integer
        Dim lo As Integer
        Dim alub As Integer
        Dim altb As Integer
        Dim z, s, t, hh, ii As Integer
        Dim p As Pen
        Dim re As Single

        ' Moving the origin to (59,50) leaves a margin at negative coordinates for the rulers and
        ' the title, which is why the white fill starts at (-59,-50) to cover the whole 1044x1476
        ' page.
        Dim g As Graphics = Graphics.FromImage(PictureBox11.Image)
        g.TranslateTransform(59, 50)


        trac.Value = tt

        ' Tracv holds negative values, so row page ss is stored as -ss and read back everywhere as
        ' -tracv.Value; tracv.Minimum is therefore minus the number of row pages.
        tracv.Value = -ss 'No sé por qué está ifnvertido


        g.FillRectangle(Brushes.White, -59, -50, 1044, 1476)

        ' The zoom factor scales each 25-unit cell; a smaller factor fits more cells on a page.
        If mm5.Checked Then
            re = 1
        ElseIf mm4.Checked Then
            re = 0.8
        ElseIf mm3.Checked Then
            re = 0.6
        Else
            re = 0.5
        End If

        ' Rows (n) and columns (h) per page grow as the zoom shrinks, e.g. re=0.8 gives
        ' n=Int(68.75)=68 and h=Int(46.25)=46.
        n = Int(55 / re)

        h = Int(37 / re)

        altb = PictureBox4.Image.Height
        alub = PictureBox4.Image.Width


        ' On the last column page, only the leftover columns are drawn, e.g. width 100 with h=37
        ' leaves 100 Mod 37=26, so z=25; z is an inclusive index, and an exact multiple gives a
        ' full page.
        If trac.Value = trac.Maximum - 1 Then
            If alub Mod h = 0 Then
                z = h - 1
            Else
                z = (alub Mod h) - 1
            End If
        Else
            z = h - 1
        End If

        ' Same rule for rows: tracv.Minimum marks the last row page, and lo becomes the last row
        ' index drawn there.
        If tracv.Value = tracv.Minimum Then
            If altb Mod n = 0 Then
                lo = n - 1
            Else
                lo = (altb Mod n) - 1
            End If
        Else
            lo = n - 1
        End If

        ' With colour fill on, a white pen is passed to dib instead of a black one.
        If ToolStripMenuItem24.Checked Then
            p = Pens.White
        Else
            p = Pens.Black
        End If

        ' Distinct visible colours of the whole pattern; a colour's position in this array picks
        ' its symbol pair in ImageList1 (images indic*2 and indic*2+1), so the grid and the legend
        ' must index it the same way.
        Dim existentes() As Object = imagenpatron.Cast(Of Object).Where(Function(color) color.A <> 0).Distinct.ToArray
        Dim indic As Integer

        If trac.Value < trac.Maximum Then

            Label7.Visible = False

            ' Places Label7 over the PictureBox12 thumbnail at this page's top-left cell,
            ' converting pattern cells to thumbnail pixels by the ratio of box width to image
            ' width.
            Label7.Location = New Point(((trac.Value - 1) * h * PictureBox12.Width) / PictureBox12.Image.Width + PictureBox12.Location.X, (-tracv.Value - 1) * n * PictureBox12.Height / PictureBox12.Image.Height + PictureBox12.Location.Y)

            For s = 0 To z
                For t = 0 To lo

                    ' Page-local cell (s,t) becomes pattern cell (hh,ii) by adding the page's
                    ' column and row offsets.
                    hh = s + (trac.Value - 1) * h
                    ii = t + (-tracv.Value - 1) * n


                    If t = 0 Then

                        ' Ruler numbers appear every 10 cells along the top row and left column;
                        ' the x is moved left 5 units per digit, so "120" starts 15 units before
                        ' its cell.
                        If hh Mod 10 = 0 Then
                            g.DrawString(hh, Label8.Font, Brushes.Black, CInt((s * 25) * re - 5 * Len(CStr(hh))), -15)
                        End If

                    End If

                    If s = 0 Then

                        If ii Mod 10 = 0 Then
                            g.DrawString(ii, Label8.Font, Brushes.Black, -25, CInt((t * 25) * re - 7))
                        End If

                    End If

                    ' Cells are drawn at 25 units in scaled space, and the scale is undone after
                    ' each cell so that the text above stays unscaled.
                    g.ScaleTransform(re, re)

                    If ToolStripMenuItem24.Checked = True Then
                        Using pincel As New SolidBrush(imagenpatron(hh, ii))
                            g.FillRectangle(pincel, (s * 25), (t * 25), 25, 25)
                        End Using
                    End If

                    dib(hh, ii, s, t, g, p)

                    If Not imagenpatron(hh, ii).A = 0 Then

                        indic = Array.IndexOf(existentes, imagenpatron(hh, ii))
                        If ToolStripMenuItem23.Checked Then
                            If ToolStripMenuItem24.Checked Then
                                ' A colour whose R+G+B is above 402 gets the even symbol of its
                                ' pair, and any other colour gets the odd one; without colour
                                ' fill, the even symbol is always used.
                                If CInt(imagenpatron(hh, ii).R) + CInt(imagenpatron(hh, ii).G) + CInt(imagenpatron(hh, ii).B) > 402 Then
                                    g.DrawImage(ImageList1.Images(indic * 2), (s * 25), (t * 25))
                                Else
                                    g.DrawImage(ImageList1.Images((indic * 2) + 1), (s * 25), (t * 25))
                                End If
                            Else
                                g.DrawImage(ImageList1.Images(indic * 2), (s * 25), (t * 25))
                            End If
                        End If
                    End If

                    g.ScaleTransform(1 / re, 1 / re)

                Next
            Next

            g.DrawString("Hoja " & trac.Value & "." & -tracv.Value, Label8.Font, Brushes.Black, 0, -29)

            Label7.Visible = True
            Label7.Refresh()

            ' The frame size is converted back by re because it is drawn after the scale is
            ' undone.
            g.DrawRectangle(Pens.Black, 0, 0, (z + 1) * re * 25, (lo + 1) * re * 25)

        Else

            ' Legend page: the summary line gives the number of sheets as
            ' (-tracv.Minimum)*(trac.Maximum-1), i.e. rows times pattern columns.
            g.DrawString("m. = metros de hilo     @ = nº de madejas de 8 m     Cálculo realizado para Aida 14 (5,5 puntos/cm) con el hilo entero (6 hebras)     Numeración DMC", Label8.Font, Brushes.Black, 25, 1320)

            g.DrawString(existentes.Count & " Colores           " & imagenpatron.GetLength(0) & " x " & imagenpatron.GetLength(1) & " Puntos              " & -tracv.Minimum * (trac.Maximum - 1) & " Hojas", Label8.Font, Brushes.Black, 25, 1350)


            ' Counts the cells of each colour by scanning the full grid once per colour.
            Dim contapuntos(existentes.Count - 1) As Integer
            Dim madejas As Single
            Dim textomadejas As String

            For indic = 0 To existentes.Count - 1
                For hh = 0 To imagenpatron.GetLength(0) - 1
                    For ii = 0 To imagenpatron.GetLength(1) - 1
                        If imagenpatron(hh, ii) = CType(existentes(indic), Color) Then
                            contapuntos(indic) += 1
                        End If
                    Next
                Next
            Next

            For indic = 0 To existentes.Count - 1
                If ToolStripMenuItem24.Checked Then
                    ' Legend entries fill columns of 26 with a 50-unit row step and a 150-unit
                    ' column step, e.g. indic=30 lands in column 1 at x=175, row 4 at y=225.
                    g.FillRectangle(New SolidBrush(CType(existentes(indic), Color)), 25 + (150 * (indic \ 26)), 25 + ((indic Mod 26) * 50), 25, 25)
                End If
                g.DrawRectangle(Pens.Black, 25 + (150 * (indic \ 26)), 25 + ((indic Mod 26) * 50), 25, 25)

                ' Finds the colour's position in dmc and prints the dmcn entry at that same
                ' position.
                g.DrawString(dmcn(Array.IndexOf(dmc, existentes(indic))), fa.Font, Brushes.Black, 50 + (150 * Int(indic / 26)), 28 + ((indic Mod 26) * 50))
                ' Thread length is 0.88 cm per cell, rounded to whole centimetres and then shown
                ' in metres, e.g. 500 cells gives CInt(440)/100=4.4 m.
                g.DrawString((CInt(contapuntos(indic) * 0.88) / 100) & " m.", Label8.Font, Brushes.Black, 100 + (150 * Int(indic / 26)), 19 + ((indic Mod 26) * 50))
                g.DrawString(contapuntos(indic) & " ptos", Label8.Font, Brushes.Black, 100 + (150 * Int(indic / 26)), 45 + ((indic Mod 26) * 50))

                madejas = contapuntos(indic) * 0.88 / 100 / 8
                textomadejas = ""

                ' Skeins of 8 m are rounded up to the next quarter, e.g. 4.4 m gives 0.55, which
                ' falls in the third branch and shows "0+3/4 @".
                If madejas <= Int(madejas) + 0.25 Then
                    textomadejas = Int(madejas) & "+1/4 @"
                ElseIf (madejas > (Int(madejas) + 0.25)) And madejas <= (Int(madejas) + 0.5) Then
                    textomadejas = Int(madejas) & "+1/2 @"
                ElseIf (madejas > (Int(madejas) + 0.5)) And madejas <= (Int(madejas) + 0.75) Then
                    textomadejas = Int(madejas) & "+3/4 @"
                ElseIf madejas > (Int(madejas) + 0.75) Then
                    textomadejas = Int(madejas) + 1 & " @"
                End If

                g.DrawString(textomadejas, Label8.Font, Brushes.Black, 100 + (150 * Int(indic / 26)), 32 + ((indic Mod 26) * 50))

                If existentes(indic).A <> 0 Then
                    If ToolStripMenuItem23.Checked Then
                        If ToolStripMenuItem24.Checked Then
                            If CInt(existentes(indic).R) + CInt(existentes(indic).G) + CInt(existentes(indic).B) > 402 Then
                                g.DrawImage(ImageList1.Images(indic * 2), 25 + (150 * (indic \ 26)), 25 + ((indic Mod 26) * 50))
                            Else
                                g.DrawImage(ImageList1.Images((indic * 2) + 1), 25 + (150 * (indic \ 26)), 25 + ((indic Mod 26) * 50))
                            End If
                        Else
                            g.DrawImage(ImageList1.Images(indic * 2), 25 + (150 * (indic \ 26)), 25 + ((indic Mod 26) * 50))
                        End If
                    End If
                End If

            Next

            ' The row trackbar is disabled and the page marker hidden while the legend page is
            ' shown.
            tracv.Enabled = False
            Label7.Visible = False

            g.DrawRectangle(Pens.Black, 0, 0, 925, 1375)

        End If

        g.DrawImage(PictureBox18.Image, 780, -38)
        g.DrawString("www.puntodecruz.example", Label8.Font, Brushes.Black, 810, -29)

        If PictureBox8.Enabled = True Then
            g.DrawImage(PictureBox8.Image, 5, 1385)
        End If

        If texto1.Enabled = True Then
            g.DrawString(texto1.Text, texto1.Font, Brushes.Black, 40, 1385)
        End If

        If texto2.Enabled = True Then
            g.DrawString(texto2.Text, texto2.Font, Brushes.Black, 320, 1385)
        End If

        If texto3.Enabled = True Then
            g.DrawString(texto3.Text, texto3.Font, Brushes.Black, 542, 1385)
        End If

        If DateTimePicker1.Enabled = True Then
            g.DrawString(DateTimePicker1.Text, DateTimePicker1.Font, Brushes.Black, 750, 1385)
        End If
        ' The Graphics object is released before the image is saved, so all drawing is finished
        ' when the file is written.
        g.Dispose()

        If trac.Value = trac.Maximum Then
            Label1.Text = "Guardando Hoja de signos..."
            StatusStrip1.Refresh()
            Label6.Text = "Hoja de signos"

            ' The save stops if the file open in Abrir exists and has the same name as an output
            ' file, so the open source is never overwritten.
            If My.Computer.FileSystem.FileExists(Abrir.FileName) And Abrir.FileName = archivo & "Hoja-de-signos.png" Then
                MsgBox("No se puede guardar el archivo '" & Dir(Abrir.FileName) & "'. El archivo que tiene abierto '" & Dir(Abrir.FileName) & "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If

            If My.Computer.FileSystem.FileExists(Abrir.FileName) And Abrir.FileName = archivo & "Imagen.png" Then
                MsgBox("No se puede guardar el archivo '" & Dir(Abrir.FileName) & "'. El archivo que tiene abierto '" & Dir(Abrir.FileName) & "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If

            PictureBox11.Image.Save(archivo & "Hoja-de-signos.png", System.Drawing.Imaging.ImageFormat.Png)
            PictureBox4.Image.Save(archivo & "Imagen.png", System.Drawing.Imaging.ImageFormat.Png)

            ' The embroidery preview is saved only when PictureBox9 is enabled, and that case
            ' counts two extra files in the remaining total below.
            If PictureBox9.Enabled = True Then
                Label1.Text = "Guardando bordado..."
                StatusStrip1.Refresh()
                Me.Refresh()
                Me.Cursor = Cursors.WaitCursor

                If My.Computer.FileSystem.FileExists(Abrir.FileName) And Abrir.FileName = archivo & "Bordado.png" Then
                    MsgBox("No se puede guardar el archivo '" & Dir(Abrir.FileName) & "'. El archivo que tiene abierto '" & Dir(Abrir.FileName) & "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                End If

                PictureBox9.Image.Save(archivo & "Bordado.png", System.Drawing.Imaging.ImageFormat.Png)
            End If

        Else

            If PictureBox9.Enabled = True Then
                ' Remaining files equal the total pages plus extras, minus the pages already done,
                ' e.g. 3 columns by 2 rows with the preview enabled, at tt=2 and ss=1, gives
                ' 6+4+(-2*1-1)=7.
                Label1.Text = "Guardando " & tt & "." & ss & "   Faltan " & ((trac.Maximum - 1) * (-tracv.Minimum) + 2 + 2 + (((tracv.Minimum) * (tt - 1)) - ss)) & "..."
            Else
                Label1.Text = "Guardando " & tt & "." & ss & "   Faltan " & ((trac.Maximum - 1) * (-tracv.Minimum) + 2 + 1 + (((tracv.Minimum) * (tt - 1)) - ss)) & "..."
            End If

            StatusStrip1.Refresh()
            Label6.Text = "Hoja " & trac.Value & "-" & -tracv.Value

            If My.Computer.FileSystem.FileExists(Abrir.FileName) And Abrir.FileName = archivo & "Hoja-" & tt & "-" & ss & ".png" Then
                MsgBox("No se puede guardar el archivo '" & Dir(Abrir.FileName) & "'. El archivo que tiene abierto '" & Dir(Abrir.FileName) & "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If

            PictureBox11.Image.Save(archivo & "Hoja-" & tt & "-" & ss & ".png", System.Drawing.Imaging.ImageFormat.Png)

        End If


    End Sub


    ''' <summary>
    ''' Asks for a file prefix, then saves pages column by column, with every row page of a column
    ''' saved before the next column.
    ''' </summary>
    Private Sub TodasLasHojasToolStripMenuItem_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TodasLasHojasToolStripMenuItem.Click

        Dim frame As Integer = 0
        guardar.CheckPathExists = True
        guardar.FileName = prefijo.Text
        guardar.OverwritePrompt = True
        guardar.Title = "Guardar todas las hojas. Escriba un prefijo para todos los archivos"

        Dim duracion As Single
        Dim mb As Single

        If guardar.ShowDialog = Windows.Forms.DialogResult.OK Then

            Label1.Text = "Guardando..."
            StatusStrip1.Refresh()

            duracion = (((trac.Maximum - 1) * (-tracv.Minimum)) * 5.859) + 5.859

            mb = ((PictureBox4.Image.Width * PictureBox4.Image.Height) * 4) / 1000000 / 1.024 / 1.024

            MsgBox("En la versión Demo se guardará sólo la primera hoja del patrón", MsgBoxStyle.Information)

        Else
            Exit Sub
        End If

        ' The loop runs tt up to trac.Maximum, so the final column value produces the legend page.
        Dim nn As Integer = (trac.Maximum - 1) * (-tracv.Minimum) + 2
        For tt = 1 To trac.Maximum
            For ss = 1 To -tracv.Minimum
                guardar1(tt, ss, guardar.FileName)
                Me.Refresh()
                frame += 1
                ' After the first call to guardar1, the handler restores the cursor, reports
                ' completion, starts Timer1 and returns, so only page 1.1 is saved.
                If frame = 1 Then

                    Me.Cursor = Cursors.Arrow
                    Label1.Text = "Terminado"
                    StatusStrip1.Refresh()
                    Timer1.Start()
                    Exit Sub
                End If

            Next
        Next

    End Sub

#End Region

    Private Sub ToolStripMenuItem12_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        ' Builds the pattern with 153 colours, the largest number that the custom-count prompt
        ' below accepts.
        patron(153)
    End Sub

    Private Sub ToolStripMenuItem13_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click

        Dim strr As String
        strr = InputBox("Escriba el número de colores que desea utilizar", "Nº de colores personalizado")
        If strr = "" Then Exit Sub
        ' Keeps asking until the input is a number from 2 to 153; an empty answer cancels at any
        ' point, and Val turns non-numeric text into 0, so the range test does not fail on it.
        While Not IsNumeric(strr) Or Val(strr) > 153 Or Val(strr) < 2
            Beep()
            strr = InputBox("Por favor, escriba un número entre 2 y 153", "Nº de colores personalizado")
            If strr = "" Then Exit Sub
        End While
        patron(Val(strr))


    End Sub
End Class
