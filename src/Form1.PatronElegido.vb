' Turns the image shown in PictureBox3 into an embroidery pattern: it matches every pixel to the
' nearest colour of the palette listed in ListBox2, then draws the first sheet as a numbered grid
' of 25-pixel cells with a symbol in each. It also makes a thumbnail that shows where the sheets
' divide, and sets the sheet selectors trac and tracv, the scrollbars and several menu items.
' patronp fills the shared array imagenpatron and leaves trac and tracv at the first sheet, which
' the sheet label and label position depend on. Form1_Resize resizes the tab headers so that four
' of them fit across the form.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private dmc(446) As Color
    Private chi11 As Boolean

    Public Sub patronp()
        Dim c As Integer
        Dim p, i, j As Integer
        Dim r, b1, b2, p12, p13 As Integer
        ' li is the palette size, and c starts equal to it, so the reduction loop runs only while
        ' c is greater than li.
        Dim li As Integer = ListBox2.Items.Count
        Me.Refresh()
        Dim hilopatron(446) As String
        Dim rp(446), gp(446), bp(446) As Integer
        Dim hilopatroncomple(446) As String
        Dim indices(446) As Integer
        Dim rango(201000) As Integer
        ' m supplies the dimensions and n receives the recoloured pixels; each is a separate copy
        ' of PictureBox3's image.
        Dim m As New Bitmap(PictureBox3.Image)
        Dim n As New Bitmap(PictureBox3.Image)
        Cursor = Cursors.WaitCursor
        imagenpatron = New Color(m.Width - 1, m.Height - 1) {}
        PictureBox2.Enabled = True
        PictureBox2.Visible = True
        c = li
        For i = 0 To ListBox2.Items.Count - 1
            rp(i) = ListBox2.Items(i).r
            gp(i) = ListBox2.Items(i).g
            bp(i) = ListBox2.Items(i).b
            ' The lookup relies on Array.IndexOf finding the ListBox2 item among the 447 colours
            ' in dmc.
            hilopatroncomple(i) = hilopatron(Array.IndexOf(dmc, ListBox2.Items(i)))
        Next
        Label1.Text = "Reduciendo colores del patrón..."
        StatusStrip1.Refresh()

        If c > li Then
            Barra.Maximum = c
            Barra.Minimum = li
            Barra.Value = li
        End If

        ' Each pass fills rango with the Manhattan RGB distance of every ordered pair of distinct
        ' entries, drops one entry, shifts the later entries down one slot and reduces c by one.
        Do While c > li 'Código para reducir la paleta de colores de la imagen
            b1 = 0
            For i = 0 To c - 1
                For p = 0 To c - 1
                    If p <> i Then
                        rango(b1) = System.Math.Abs(rp(p) - rp(i)) + Math.Abs(gp(p) - gp(i)) + Math.Abs(bp(p) - bp(i))
                        b1 += 1
                    End If
                Next
            Next
            i = Array.IndexOf(rango.ToArray, rango.Min)
            ' The flat position of the smallest rango value is folded into 0..c-1. For example,
            ' position 7 with c = 5 gives r = 12 Mod 5 = 2.
            r = (i + c) Mod c
            For i = r To c - 1
                rp(i) = rp(i + 1)
                gp(i) = gp(i + 1)
                bp(i) = bp(i + 1)
                hilopatroncomple(i) = hilopatroncomple(i + 1)
            Next
            c = c - 1
            Barra.Value = Barra.Value + 1
        Loop
        Barra.Minimum = 0
        Barra.Value = 0
        ' a3 has 447 slots, all set to Integer.MaxValue. Slots at c and above are never
        ' overwritten, so they can never be the minimum.
        Dim a3() As Integer = (From k In indices Let z = Integer.MaxValue Select z).ToArray
        Barra.Value = 0
        Barra.Maximum = m.Width - 1
        Label1.Text = "Dibujando imagen del patrón..."
        StatusStrip1.Refresh()
        For j = 0 To m.Width - 1
            Barra.Value = j
            For i = 0 To m.Height - 1
                For p = 0 To c - 1
                    ' The source colour comes from imageninicial(x, y), so that array must be at
                    ' least as large as PictureBox3's image.
                    a3(p) = Math.Abs(imageninicial(j, i).R - rp(p)) + Math.Abs(imageninicial(j, i).G - gp(p)) + Math.Abs(imageninicial(j, i).B - bp(p))
                Next
                ' The nearest palette entry wins, and a tie goes to the lowest index. For example,
                ' pixel (10,20,30) is 60 from (0,0,0) but only 4 from (12,18,30).
                p = Array.IndexOf(a3.ToArray, a3.Min)

                imagenpatron(j, i) = Color.FromArgb(rp(p), gp(p), bp(p))
                n.SetPixel(j, i, imagenpatron(j, i))
            Next
        Next


        PictureBox2.Image = n
        PictureBox4.Image = n
        PictureBox6.Image = n
        PictureBox16.Image = n
        PictureBox16.Visible = True
        Label3.Text = Str(ListBox2.Items.Count)
        If transparencia = True Then
            Label3.Text = Label3.Text + " + T"
        End If

        Barra.Value = 0

        PictureBox11.Enabled = True
        PictureBox11.Visible = True

        ' The page is 1043×1475 pixels. Moving the origin by (59,50) leaves a margin for the row
        ' and column numbers, and the fill starts at (-59,-50) so it covers the whole page.
        Dim carton2 As New Bitmap(1043, 1475)
        PictureBox11.Image = carton2
        Dim g As Graphics = Graphics.FromImage(PictureBox11.Image)
        g.TranslateTransform(59, 50)
        g.FillRectangle(Brushes.White, -59, -50, carton2.Width + 1, carton2.Height + 1)
        TamañoCuadrículaToolStripMenuItem.Enabled = False


        mm5.Checked = True
        mm4.Checked = False
        mm3.Checked = False
        mm25.Checked = False
        Dim escala As Single = 1
        ' With escala 1, a sheet is 37 columns by 55 rows.
        Dim espaciadoh As Integer = Int(55 / escala)
        Dim espaciadoa As Integer = Int(37 / escala)

        Dim altocartonb, anchocartonb As Integer

        altocartonb = PictureBox4.Image.Height : anchocartonb = PictureBox4.Image.Width

        ' b1 and b2 are the last column and row drawn. An image 30 pixels wide gives b1 = 29; one
        ' 100 pixels wide gives b1 = 36.
        If anchocartonb < espaciadoa Then
            b1 = anchocartonb - 1
        Else
            b1 = espaciadoa - 1
        End If

        If altocartonb < espaciadoh Then
            b2 = altocartonb - 1
        Else
            b2 = espaciadoh - 1
        End If

        Dim a2() As Object
        ' a2 holds each distinct pattern colour once, in the array's enumeration order. Its index
        ' selects a pair of images in ImageList1, so ImageList1 must hold two images per distinct
        ' colour.
        a2 = imagenpatron.Cast(Of Object).Distinct.ToArray
        Label1.Text = "Dibujando hojas del patrón..."
        StatusStrip1.Refresh()
        trac.Value = 1 : tracv.Value = -1
        Barra.Value = 0 : Barra.Maximum = b1
        For i = 0 To b1
            Barra.Value = i
            For j = 0 To b2
                ' Every tenth column and row is numbered, offset by the current sheet. Column
                ' labels shift 5 pixels left per digit so they sit centred over the cell.
                If j = 0 AndAlso i Mod 10 = 0 Then g.DrawString(i + (trac.Value - 1) * espaciadoa, Label8.Font, Brushes.Black, CInt(i * 25 * escala - 5 * Len(CStr(i + (trac.Value - 1) * espaciadoa))), -15)
                If i = 0 AndAlso j Mod 10 = 0 Then g.DrawString(j + (0 - tracv.Value - 1) * espaciadoh, Label8.Font, Brushes.Black, -25, CInt(j * 25 * escala - 7))
                ' The scale is applied for the cell and undone at the end of the same iteration,
                ' so the transform does not build up from cell to cell.
                g.ScaleTransform(escala, escala)
                Using pincel As New SolidBrush(imagenpatron(i, j))
                    g.FillRectangle(pincel, i * 25, j * 25, 25, 25)
                End Using
                dib(i, j, i, j, g, Pens.White)
                p12 = Array.IndexOf(a2, imagenpatron(i, j))
                If imagenpatron(i, j).A <> 0 Then
                    ' Light cells, where R+G+B exceeds 402, use the even image; other cells use
                    ' the odd one. For example, (200,150,100) sums to 450 and gets image p12*2.
                    If CInt(imagenpatron(i, j).R) + imagenpatron(i, j).G + imagenpatron(i, j).B > 402 Then
                        g.DrawImage(ImageList1.Images(p12 * 2), i * 25, j * 25)
                    Else
                        g.DrawImage(ImageList1.Images(p12 * 2 + 1), i * 25, j * 25)
                    End If
                End If
                g.ScaleTransform(1 / escala, 1 / escala)
            Next
        Next

        Barra.Value = 0

        g.DrawRectangle(Pens.Black, 0, 0, (b1 + 1) * escala * 25, (b2 + 1) * escala * 25 + 1)
        If PictureBox8.Enabled = True Then g.DrawImage(PictureBox8.Image, 5, carton2.Height - 90)
        If texto1.Enabled = True Then g.DrawString(texto1.Text, texto1.Font, Brushes.Black, 40, carton2.Height - 90)
        If texto2.Enabled = True Then g.DrawString(texto2.Text, texto2.Font, Brushes.Black, 320, carton2.Height - 90)
        If texto3.Enabled = True Then g.DrawString(texto3.Text, texto3.Font, Brushes.Black, 542, carton2.Height - 90)
        If DateTimePicker1.Enabled = True Then g.DrawString(DateTimePicker1.Text, DateTimePicker1.Font, Brushes.Black, 750, carton2.Height - 90)
        PictureBox11.Dock = DockStyle.None
        PictureBox11.SizeMode = PictureBoxSizeMode.Normal
        PictureBox11.Width = 1043 : PictureBox11.Height = 1475
        Dim cartonp As New Bitmap(PictureBox4.Image)

        Dim anchoc, altoc As Integer

        ' The thumbnail keeps the aspect ratio within a 218-pixel box. For example, a 400×200
        ' image gives 218×109.
        If cartonp.Width > cartonp.Height Then
            anchoc = 218
            altoc = Int(218 * cartonp.Height / cartonp.Width)
        Else
            anchoc = Int(218 * cartonp.Width / cartonp.Height)
            altoc = 218
        End If

        Dim carton3 As New Bitmap(PictureBox2.Image)
        PictureBox12.Image = carton3
        PictureBox12.Width = anchoc : PictureBox12.Height = altoc

        ' Setting AutoSize and then Normal resizes the PictureBox to the image, so small images
        ' keep their own size instead of being stretched.
        If PictureBox12.Image.Width < 218 And PictureBox12.Image.Height < 218 Then
            PictureBox12.SizeMode = PictureBoxSizeMode.AutoSize
            PictureBox12.SizeMode = PictureBoxSizeMode.Normal
        Else
            PictureBox12.SizeMode = PictureBoxSizeMode.StretchImage
        End If
        PictureBox12.Location = New Point((Int((0 - PictureBox12.Width + Panel7.Width) / 2)) - 1, (Int((0 - PictureBox12.Height + Panel7.Height) / 2)) - 1)

        Dim g2 As Graphics = Graphics.FromImage(PictureBox12.Image)
        ' These lines mark the sheet boundaries every 37 pixels across and every 55 down. Each
        ' boundary is a white line with a black line one pixel after it.
        For i = 0 To PictureBox12.Image.Width - 1 Step espaciadoa
            g2.DrawLine(Pens.White, i, 0, i, PictureBox12.Image.Height - 1)
            g2.DrawLine(Pens.Black, i + 1, 0, i + 1, PictureBox12.Image.Height - 1)
        Next

        For i = 0 To PictureBox12.Image.Height - 1 Step espaciadoh
            g2.DrawLine(Pens.White, 0, i, PictureBox12.Image.Width - 1, i)
            g2.DrawLine(Pens.Black, 0, i + 1, PictureBox12.Image.Width - 1, i + 1)
        Next
        g2.Dispose()

        PictureBox11.Dock = DockStyle.None
        PictureBox11.Location = New Point((Int((0 - PictureBox11.Width + Panel3.Width) / 2)), (Int((0 - PictureBox11.Height + Panel3.Height) / 2)))
        PictureBox11.SizeMode = PictureBoxSizeMode.StretchImage
        ' The scrollbar range is negative and the bar starts at its middle. For example, a panel
        ' 802 wide gives a minimum of 800-1043 = -243 and a value of Int(-121.5) = -122.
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
        p12 = 1 : p13 = 1
        If PictureBox12.Image.Width Mod espaciadoa = 0 Then p12 = 0
        If PictureBox12.Image.Height Mod espaciadoh = 0 Then p13 = 0
        ' The sheet counts allow for a partial final sheet. For example, a width of 100 gives
        ' trac.Maximum = 2+1+1 = 4, and a height of 120 gives tracv.Minimum = -(2+1) = -3.
        trac.Maximum = Int(PictureBox12.Image.Width / 37 * escala) + p12 + 1
        tracv.Maximum = -1 : tracv.Minimum = -(Int(PictureBox12.Image.Height / 55 * escala) + p13)
        trac.Value = 1 : tracv.Value = -1
        trac.Enabled = True : tracv.Enabled = True
        Label7.Visible = True : Label7.Enabled = True
        g.DrawImage(PictureBox18.Image, 780, -38)
        g.DrawString("www.patrones.example", Label8.Font, Brushes.Black, 810, -29)
        g.DrawString("Hoja 1.1", Label8.Font, Brushes.Black, 0, -29)
        g.Dispose()
        ' Places Label7 at the top-left corner of the current sheet on the thumbnail, converting
        ' from image coordinates to the control's scale.
        Label7.Location = New Point((trac.Value - 1) * espaciadoa * PictureBox12.Width / PictureBox12.Image.Width + PictureBox12.Location.X, (0 - tracv.Value - 1) * espaciadoh * PictureBox12.Height / PictureBox12.Image.Height + PictureBox12.Location.Y)
        Label6.Text = "Hoja 1.1"
        carta2.Cursor = Cursors.Hand
        chi11 = False
        PictureBox13.Visible = False : PictureBox14.Visible = False
        ElBordadoToolStripMenuItem.Enabled = False
        If ListBox2.Items.Count = 153 Or Label2.Text = Label3.Text Then PictureBox1.Cursor = Cursors.Arrow Else PictureBox1.Cursor = Cursors.Hand
        GuardarImagenPatrónToolStripMenuItem.Enabled = True
        ajuste1()
        activar1()
        CrearBordado.Enabled = True
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' For example, a width of 1002 gives Int(250.5) = 250 and CInt(250.5) = 250, because CInt
        ' rounds halves to even. The remainder is then 2, so each header is 250-2-7 = 241 wide.
        Me.Tab1.ItemSize = New System.Drawing.Size(Int((Me.Width / 4)) - (Me.Width - (CInt(Me.Width / 4) * 4)) - 7, Me.Tab1.ItemSize.Height)
        AjustarAMarcoToolStripMenuItem2.Checked = False : TamañoRealToolStripMenuItem3.Checked = False : ToolStripMenuItem20.Checked = False : ToolStripMenuItem29.Checked = False
    End Sub

End Class
