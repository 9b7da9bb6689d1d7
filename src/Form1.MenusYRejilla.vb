' Menu and toolbar handlers for the pattern window: saving the pattern image, opening help,
' licence, gallery and new-text-pattern windows, choosing the grid size, the fabric colour and the
' zoom, and building the embroidery preview in rejilla. The grid-size items (mm5, mm4, mm3, mm25)
' keep one checked item and call rejilla, which calls patron and then paints one tinted stitch
' tile per pattern pixel onto a new bitmap in PictureBox9. Fabric colour recolours the background
' tile in PictureBox17 before calling bordado, and rejilla tiles that same background under the
' stitches.
Imports System.Drawing.Imaging
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub GuardarImagenPatrónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarImagenPatrónToolStripMenuItem.Click
        'guardamos la imagen original
        guardar.CheckPathExists = True
        ' The prefix box seeds the dialog, and the chosen name is used as a prefix, so the saved
        ' file becomes that name plus "Imagen.png".
        guardar.FileName = prefijo.Text
        guardar.OverwritePrompt = True
        guardar.Title = "Guardar la imagen del patrón. Escriba un prefijo para todos los archivos"
        If guardar.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Saving is refused only when the open file exists and its full path equals the target
            ' path, so the file being worked on is never overwritten by its own pattern image.
            If (My.Computer.FileSystem.FileExists(Abrir.FileName)) And (Abrir.FileName = guardar.FileName & "Imagen.png") Then
                'si el archivo que tiene abierto esta en esta carpeta    
                MsgBox("No se puede guardar. El archivo que tiene abierto '" & Dir(Abrir.FileName) & "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", vbExclamation, "Error")
                Exit Sub
            End If
            ' The pattern in PictureBox4 is written as PNG, which keeps the alpha channel that
            ' rejilla later tests to skip empty cells.
            PictureBox4.Image.Save(guardar.FileName & "Imagen.png", ImageFormat.Png)
        End If
    End Sub
    Private Sub VerAyudaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerAyudaToolStripMenuItem.Click
        Form2.Show()
    End Sub
    Private Sub VerAyudaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerAyudaToolStripMenuItem1.Click
        Form2.Show()
    End Sub
    Private Sub VerAyudaToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerAyudaToolStripMenuItem2.Click
        Form2.Show()
    End Sub
    Private Sub VerAyudaToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerAyudaToolStripMenuItem3.Click
        Form2.Show()
    End Sub
    ''' <summary>
    ''' Reads texto one character at a time and collects characters until a space. At each space the
    ''' collected token goes through Val, is divided by 7 and becomes one character through Chr. For
    ''' example, "490 " gives Chr(70). A final token with no trailing space is never emitted, and an
    ''' empty input returns an empty string.
    ''' </summary>
    Private Function cla(ByVal texto As String)
        Dim ccc As String = ""
        Dim cccc As String = ""
        For contadori = 1 To Len(texto)
            cccc = cccc & Mid(texto, contadori, 1)
            If Mid(texto, contadori, 1) = " " Then
                ccc = ccc & Chr(Val(cccc) / 7)
                cccc = ""
            End If
        Next
        Return ccc
    End Function

    Private Sub LicenciaToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenciaToolStripMenuItem2.Click
        lic()
    End Sub

    Private Sub LicenciaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenciaToolStripMenuItem1.Click
        lic()
    End Sub

    Private Sub LicenciaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenciaToolStripMenuItem.Click
        lic()
    End Sub

    Private Sub LicenciaToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenciaToolStripMenuItem3.Click
        lic()
    End Sub

    Private Sub NuevoPatrónDeTextoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoPatrónDeTextoToolStripMenuItem.Click
        Form3.Show()
        Form3.Focus()
    End Sub

    Private Sub PictureBox12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox12.Click

    End Sub

    Private Sub mm5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm5.Click
        ' When the item arrives unchecked it is rechecked and nothing is redrawn, so one size
        ' always stays selected. When it arrives checked, the other three sizes are cleared and
        ' the grid is rebuilt.
        If mm5.Checked = False Then
            mm5.Checked = True
            Exit Sub
        End If

        mm4.Checked = False
        mm3.Checked = False
        mm25.Checked = False
        rejilla()
    End Sub

    Private Sub mm4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm4.Click
        If mm4.Checked = False Then
            mm4.Checked = True
            Exit Sub
        End If

        mm5.Checked = False
        mm3.Checked = False
        mm25.Checked = False
        rejilla()
    End Sub

    Private Sub mm3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm3.Click
        If mm3.Checked = False Then
            mm3.Checked = True
            Exit Sub
        End If

        mm4.Checked = False
        mm5.Checked = False
        mm25.Checked = False
        rejilla()
    End Sub

    Private Sub mm25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm25.Click
        If mm25.Checked = False Then
            mm25.Checked = True
            Exit Sub
        End If
        mm4.Checked = False
        mm3.Checked = False
        mm5.Checked = False
        rejilla()
    End Sub

    ''' <summary>
    ''' patron runs first on every call. Its argument is the ListBox2 item count, or 153 when
    ''' transparencia is set. The drawing below runs only while PictureBox2 is enabled.
    ''' </summary>
    Sub rejilla()
        If transparencia = False Then
            patron(ListBox2.Items.Count)
        Else
            patron(153)
        End If
        If PictureBox2.Enabled = True Then
            ' Caps the output bitmap at 20,000,000 pixels, 10 pixels per pattern cell plus a
            ' 200-pixel border. A 200×200 pattern needs 2200×2200 = 4,840,000 and is drawn. A
            ' 450×450 pattern needs 4700×4700 = 22,090,000 and returns silently after patron has
            ' already run.
            If (PictureBox4.Image.Width * 10 + 200) * (PictureBox4.Image.Height * 10 + 200) > 20000000 Then
                Exit Sub
            End If

            Refresh()
            PictureBox9.Visible = True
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

            Dim colorpixel As Color
            Dim rojo, verde, azul As Integer
            Dim res As Integer = 10
            ' Distinct colours of imagenpatron become the palette. Each one gets its own tinted
            ' copy of the 10×10 stitch tile, so the per-pixel loop below only blits and never
            ' recolours.
            Dim lista = (From elemento As Object In imagenpatron Select elemento).Distinct.ToArray
            Dim colores(lista.Count - 1) As Color
            For contador = 0 To colores.Count - 1
                colores(contador) = lista(contador)
            Next
            Dim copiadepuntada As New Bitmap(PictureBox7.Image)
            Dim tonos(colores.Count - 1) As Bitmap
            For contadortonos As Integer = 0 To colores.Count - 1
                tonos(contadortonos) = New Bitmap(PictureBox7.Image)
            Next
            Label1.Text = "Creando bordado..."
            StatusStrip1.Refresh()
            ' One progress scale covers both phases: the colour loop first, then the column loop,
            ' which adds colores.Count − 1 as an offset.
            Barra.Maximum = colores.Count - 1 + PictureBox4.Image.Width - 1
            For contadortonos As Integer = 0 To colores.Count - 1
                Barra.Value = contadortonos
                For bi As Integer = 0 To res - 1
                    For bj As Integer = 0 To res - 1
                        colorpixel = copiadepuntada.GetPixel(bi, bj)
                        ' Pixels of exactly this colour are copied unchanged into every tone. All
                        ' other pixels are shifted toward the thread colour.
                        If colorpixel <> Color.FromArgb(105, 85, 79) Then
                            ' Each channel is stitch value − 150 + thread value, clamped to
                            ' 0..255. A stitch red of 180 with a thread red of 100 gives 130. With
                            ' a thread red of 250 it gives 280, which is stored as 255.
                            rojo = colorpixel.R - 150 + colores(contadortonos).R
                            verde = colorpixel.G - 150 + colores(contadortonos).G
                            azul = colorpixel.B - 150 + colores(contadortonos).B
                            If rojo < 0 Then rojo = 0
                            If rojo > 255 Then rojo = 255
                            If verde < 0 Then verde = 0
                            If verde > 255 Then verde = 255
                            If azul < 0 Then azul = 0
                            If azul > 255 Then azul = 255
                            tonos(contadortonos).SetPixel(bi, bj, Color.FromArgb(rojo, verde, azul))
                        Else
                            tonos(contadortonos).SetPixel(bi, bj, Color.FromArgb(105, 85, 79))
                        End If
                    Next
                Next
            Next


            Dim copia As New Bitmap(PictureBox4.Image.Width * res + 200, PictureBox4.Image.Height * res + 200)
            Dim copiademifondo As New Bitmap(PictureBox17.Image)
            ' The new bitmap is assigned before the old one is disposed, so PictureBox9 never
            ' holds a disposed image while it repaints.
            Dim anterior As Image = PictureBox9.Image
            PictureBox9.Image = copia
            If anterior IsNot Nothing Then anterior.Dispose()
            Dim copiamipatron As New Bitmap(PictureBox4.Image)
            Dim oG As Graphics
            oG = Graphics.FromImage(PictureBox9.Image)
            ' The background tile is stamped every 20 pixels from (−1, −1). The +10 on half the
            ' pattern size gives extra rows and columns so the 200-pixel border is also covered.
            ' This assumes the tile is at least 20 pixels wide.
            For i As Integer = 0 To CInt((PictureBox4.Image.Width - 1) / 2) + 10
                For ii As Integer = 0 To CInt((PictureBox4.Image.Height - 1) / 2) + 10
                    oG.DrawImage(copiademifondo, i * 20 - 1, ii * 20 - 1)
                Next
            Next
            For i = 0 To PictureBox4.Image.Width - 1
                Barra.Value = i + colores.Count - 1
                For ii = 0 To PictureBox4.Image.Height - 1
                    ' Fully transparent pattern pixels get no stitch and show the fabric. Any
                    ' other pixel takes the tone whose palette index matches its exact colour.
                    ' Each stitch lands at cell × 10 + 100, inside the 100-pixel margin.
                    If copiamipatron.GetPixel(i, ii).A <> 0 Then
                        oG.DrawImage(tonos(Array.IndexOf(colores, copiamipatron.GetPixel(i, ii))), i * res + 100, ii * res + 100)
                    End If
                Next
            Next
            oG.Dispose()
            copiamipatron.Dispose()
            copiademifondo.Dispose()
            copiadepuntada.Dispose()
            ' The tones, copies and Graphics are only needed while drawing, so they are released
            ' here. Only the composed bitmap survives, held by PictureBox9.
            Array.ForEach(tonos, Sub(tono) tono.Dispose())
            Barra.Value = 0
            Label1.Text = "Terminado"
            Timer1.Start()
            Cursor = Cursors.Arrow
            PictureBox9.Dock = DockStyle.None
            ' The display size is the bitmap size divided by 2.7 (÷3 × 1.111). For a
            ' 100-pixel-wide pattern, (1000 + 200) / 3 × 1.1111111 ≈ 444 pixels.
            PictureBox9.Width = ((PictureBox4.Image.Width * res + 200) / 3) * 1.1111111
            PictureBox9.Height = (((PictureBox4.Image.Height * res) + 200) / 3) * 1.1111111
            With PictureBox9
                .Location = New Point(Int((-PictureBox9.Width + Panel6.Width - 2) / 2), Int((-PictureBox9.Height + Panel6.Height - 2) / 2))
                PictureBox9.SizeMode = PictureBoxSizeMode.StretchImage
                ' The range runs from a negative Minimum (panel width minus picture width) up to
                ' 0, and starts at the midpoint, which matches the centred Location set above. For
                ' a 444-pixel picture in a 302-pixel panel, the range is −144..0 and the start is
                ' −72.
                If (PictureBox9.Width > Panel6.Width - 2) Then
                    HScrollBar1.Maximum = 0
                    HScrollBar1.Minimum = (Panel6.Width - 2 - PictureBox9.Width)
                    HScrollBar1.Value = Int((Panel6.Width - 2 - PictureBox9.Width) / 2)
                    HScrollBar1.Enabled = True
                Else
                    HScrollBar1.Enabled = False
                End If
                If PictureBox9.Height > Panel6.Height - 2 Then
                    VScrollBar1.Maximum = 0
                    VScrollBar1.Minimum = (Panel6.Height - 2 - PictureBox9.Height)
                    VScrollBar1.Value = Int((Panel6.Height - 2 - PictureBox9.Height) / 2)
                    VScrollBar1.Enabled = True
                Else
                    VScrollBar1.Enabled = False
                End If
            End With
        End If
    End Sub

    Private Sub GaleríaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GaleríaToolStripMenuItem.Click
        If My.Computer.Network.IsAvailable = False Then
            MsgBox("Debes estar conectado a Internet para abrir la galería", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Only exceptions raised while Form4 is shown and focused reach eee. There the gallery
        ' window is hidden and the status bar and progress bar are reset.
        On Error GoTo eee
        Cursor = Cursors.WaitCursor

        Label1.Text = "Leyendo Galería..."
        StatusStrip1.Refresh()
        Form4.Show()
        Form4.Focus()
        Cursor = Cursors.Arrow
        Exit Sub
eee:
        MsgBox("Error de lectura de la Galería" & Chr(10) & "Ha habido un fallo en el servidor" & Chr(10) & "Por favor inténtalo más tarde" & Chr(10) & Chr(10) & "Si el error persiste, contacta con nosotros en:" & Chr(10) & "contacto@bordadosoporte.example o en www.bordadosoporte.example", vbExclamation)
        Form4.Hide()
        Label1.Text = ""
        Barra.Value = 0
        Cursor = Cursors.Arrow
    End Sub

    Private Sub ColorDeTelaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorDeTelaToolStripMenuItem.Click
        If ColorDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim colortela As Color = ColorDialog1.Color
        Dim copia As New Bitmap(PictureBox19.Image)
        ' Bounds come from PictureBox17's image while pixels are read from the PictureBox19 copy,
        ' so both images must be the same size. Starting from PictureBox19 each time means
        ' repeated colour choices do not stack.
        For i = 0 To PictureBox17.Image.Width - 1
            For ii = 0 To PictureBox17.Image.Height - 1
                ' Only fully opaque pixels are recoloured, as pixel + fabric − 255 per channel,
                ' clamped at 0. A white 255 channel with a fabric value of 120 gives 120, so white
                ' takes the fabric colour exactly. A 200 channel gives 65, so darker shading stays
                ' darker.
                If copia.GetPixel(i, ii).A = 255 Then
                    Dim rojo As Integer = Int(copia.GetPixel(i, ii).R) + Int(colortela.R) - 255
                    Dim verde As Integer = Int(copia.GetPixel(i, ii).G) + Int(colortela.G) - 255
                    Dim azul As Integer = Int(copia.GetPixel(i, ii).B) + Int(colortela.B) - 255
                    If rojo < 0 Then rojo = 0
                    If rojo > 255 Then rojo = 255
                    If verde < 0 Then verde = 0
                    If verde > 255 Then verde = 255
                    If azul < 0 Then azul = 0
                    If azul > 255 Then azul = 255
                    copia.SetPixel(i, ii, Color.FromArgb(rojo, verde, azul))
                End If
            Next
        Next
        Dim anterior As Image = PictureBox17.Image
        PictureBox17.Image = copia
        anterior.Dispose()
        ' The new background only shows up after bordado redraws with it.
        bordado()

    End Sub

    Private Sub ZoomX4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomX4ToolStripMenuItem.Click
        ' Clicking the zoom already in effect does nothing. Otherwise all six zoom items are set
        ' so that only this one stays checked, and then zbordado redraws at the new factor.
        If ZoomX4ToolStripMenuItem.Checked = True Then Exit Sub
        ToolStripMenuItem18.Checked = False
        ToolStripMenuItem19.Checked = False
        ZoomX3ToolStripMenuItem.Checked = False
        ZoomX4ToolStripMenuItem.Checked = True
        ZoomX5ToolStripMenuItem.Checked = False
        ToolStripMenuItem20.Checked = False
        zbordado(4)
    End Sub

    Private Sub ZoomX5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomX5ToolStripMenuItem.Click
        If ZoomX5ToolStripMenuItem.Checked = True Then Exit Sub
        ToolStripMenuItem18.Checked = False
        ToolStripMenuItem19.Checked = False
        ZoomX3ToolStripMenuItem.Checked = False
        ZoomX4ToolStripMenuItem.Checked = False
        ZoomX5ToolStripMenuItem.Checked = True
        ToolStripMenuItem20.Checked = False
        zbordado(5)
    End Sub

    Private Sub CrearBordado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrearBordado.Click
        bordado()
        ' The button is disabled after bordado runs, so the same embroidery is not built twice
        ' from one click.
        CrearBordado.Enabled = False
    End Sub
End Class
