' Handles the thread palette and the preview zoom of the main form. A ListView of thread numbers
' (listahilos) is rebuilt by the sort menu items and the show-all/show-used menu items. Checking
' an entry runs hilos1, which maps each checked number through the parallel dmcn/dmc arrays to a
' colour, lists those colours in ListBox2, paints them as a swatch strip into carta2 and then
' calls patronp. The shared flag chie must be False while code rewrites items or their Checked
' state, so that the ItemChecked handler ignores those changes, and must be set back to True
' afterwards. An ImageIndex of 0 marks a thread whose colour does not appear in imageninicial;
' such entries are greyed and cannot be checked.
Option Explicit On
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts Timer1 ticks since the timer last started; it is reset to 0 when it reaches 5.
    ''' </summary>
    Dim tiempo As Integer
    ''' <summary>
    ''' Sizes PictureBox9 from PictureBox4's image scaled by a and centres it in Panel6, allowing 2
    ''' pixels for the panel border. Each dimension is (image size × 10 + 200) × a / 3 × 1.1111111,
    ''' so a = 2.7 gives a factor of about 1.0 and a 100 × 80 image becomes 1200 × 1000 pixels.
    ''' PictureBox4.Image must be set.
    ''' </summary>
    Private Sub zbordado(ByVal a As Single) 'Zbordado a un aumento concreto
        PictureBox13.Visible = False
        PictureBox9.BackColor = Color.White
        PictureBox9.BackgroundImage = Nothing
        Dim b As Integer = 10 'Multiplicador calculado para que no se desborde el área superior
        PictureBox9.Dock = DockStyle.None
        PictureBox9.Width = (PictureBox4.Image.Width * b + 200) * a / 3 * 1.1111111
        PictureBox9.Height = (PictureBox4.Image.Height * b + 200) * a / 3 * 1.1111111
        ' When the picture is larger than the panel these coordinates are negative, which spreads
        ' the overflow equally on both sides.
        PictureBox9.Location = New Point(Int((-PictureBox9.Width + Panel6.Width - 2) / 2), Int((-PictureBox9.Height + Panel6.Height - 2) / 2))
        PictureBox9.SizeMode = PictureBoxSizeMode.StretchImage
        ' Each scroll bar runs from the negative overflow up to 0, so its Value is the picture's
        ' left or top coordinate. With a panel interior of 500 and a picture width of 1000,
        ' Minimum is -500 and the centred Value is -250, matching the Location set above.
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
    ''' <summary>
    ''' Acts like a radio option: it only acts when not already checked, clears the other zoom
    ''' entries and applies zoom 2.7, which zbordado turns into roughly 1:1 of the 10× enlarged
    ''' image.
    ''' </summary>
    Private Sub ZoomX3ToolStripMenuItem_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomX3ToolStripMenuItem.Click
        If ZoomX3ToolStripMenuItem.Checked = False Then
            ToolStripMenuItem18.Checked = False
            ToolStripMenuItem19.Checked = False
            ZoomX3ToolStripMenuItem.Checked = True
            ZoomX4ToolStripMenuItem.Checked = False
            ZoomX5ToolStripMenuItem.Checked = False
            ToolStripMenuItem20.Checked = False
            zbordado(2.7)
        End If
    End Sub
    ''' <summary>
    ''' Clears Label1 on the fifth tick and stops the timer, so any text placed there disappears
    ''' after five Timer1 intervals.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        tiempo += 1
        If tiempo = 5 Then
            Label1.Text = ""
            tiempo = 0
            Timer1.Stop()
        End If
    End Sub
    ''' <summary>
    ''' Barra is shown only while tab12 is active; entering tab13 hides it.
    ''' </summary>
    Private Sub tab12_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab12.Enter
        Barra.Visible = True
    End Sub

    Private Sub tab13_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab13.Enter
        Barra.Visible = False
    End Sub
    ''' <summary>
    ''' Sort option that reorders the palette by each item's text read as a Double. Text, ImageIndex
    ''' and Checked are copied into parallel arrays, the texts are sorted, and each sorted text's
    ''' state is found again with Array.IndexOf; if two items had the same text, both would take the
    ''' state of the first.
    ''' </summary>
    Private Sub ToolStripMenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem28.Click
        If ToolStripMenuItem28.Checked = False Then
            ToolStripMenuItem28.Checked = True
            CartaDMCToolStripMenuItem.Checked = False
            PorIntensidadToolStripMenuItem.Checked = False
            PorColorToolStripMenuItem.Checked = False

            ' Bounds of Count - 1 give empty arrays when the palette is empty, so the whole
            ' rebuild then does nothing.
            Dim listahilos1(listahilos.Items.Count - 1), listahilos2(listahilos.Items.Count - 1) As String
            Dim listahilos5(listahilos.Items.Count - 1), listahilos6(listahilos.Items.Count - 1) As Integer
            Dim listahilos7(listahilos.Items.Count - 1), listahilos8(listahilos.Items.Count - 1) As Boolean
            Dim i As Integer
            ' Suppresses ItemChecked while Checked is reassigned below; otherwise each restored
            ' tick would run hilos1.
            chie = False
            For i = 0 To listahilos.Items.Count - 1
                listahilos1(i) = listahilos.Items(i).Text
                listahilos5(i) = listahilos.Items(i).ImageIndex
                listahilos7(i) = listahilos.Items(i).Checked
            Next
            listahilos2 = (From n In listahilos1
                               Order By Double.Parse(n)).ToArray
            For i = 0 To listahilos2.Count - 1
                listahilos6(i) = listahilos5(Array.IndexOf(listahilos1, listahilos2(i)))
                listahilos8(i) = listahilos7(Array.IndexOf(listahilos1, listahilos2(i)))
            Next
            listahilos.Items.Clear()
            ' Each item is inserted at index 0, so the list ends up in the reverse of
            ' listahilos2's order and the largest number comes first.
            For i = 0 To listahilos2.Count - 1
                listahilos.Items.Insert(0, listahilos2(i))
                listahilos.Items(0).ImageIndex = listahilos6(i)
                listahilos.Items(0).Checked = listahilos8(i)
                ' ImageIndex 0 means the colour is absent from the image, so the entry is greyed
                ' again after the rebuild.
                If listahilos6(i) = 0 Then
                    listahilos.Items(0).ForeColor = Color.LightGray
                End If
            Next


            chie = True
        End If
    End Sub
    ''' <summary>
    ''' Shows an information box when the palette has no check boxes yet, that is, before an image
    ''' is opened. chie is set to True on every click, so ItemChecked handling resumes after any
    ''' code that left it False.
    ''' </summary>
    Private Sub listahilos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles listahilos.Click
        If listahilos.CheckBoxes = False Then
            MsgBox("Debe abrir una imagen antes de utilizar la paleta", MsgBoxStyle.Information, "Evrira")
        End If

        chie = True
    End Sub
    Private Sub listahilos_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listahilos.MouseUp
        ' Under Mono a click on a tick box raises MouseUp after ItemChecked, but no Click.
        If listahilos.HitTest(e.Location).Location = ListViewHitTestLocations.StateImage Then listahilos_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Rebuilds the list of chosen colours from the checked palette entries and redraws the swatch
    ''' strip. Each entry's text is looked up in dmcn and the colour at the same index in dmc is
    ''' added, so the two arrays must stay parallel and every checked text must be present in dmcn.
    ''' </summary>
    Private Sub hilos1()
        'Al Marcar un hilo generar la lista de hilos utilizados y que se necesitan
        If chie = False Then Exit Sub
        Dim x As Integer
        ListBox2.Items.Clear()
        For x = 0 To listahilos.Items.Count - 1
            If listahilos.Items(x).Checked = True Then
                ListBox2.Items.Add(dmc(Array.IndexOf(dmcn, listahilos.Items(x).Text)))
            End If
        Next

        ' The new bitmap is assigned before the old one is disposed, so carta2 never shows a
        ' disposed image. At 7 pixels per swatch, 3150 pixels of height hold 450 swatches.
        Dim anterior As Image = carta2.Image
        carta2.Image = New Bitmap(34, 3150)
        If anterior IsNot Nothing Then anterior.Dispose()
        Dim grxcarta2 As Graphics = Graphics.FromImage(carta2.Image)
        For x = 0 To ListBox2.Items.Count - 1
            ' ListBox2 items are Color values, each filled as a 33 × 7 band at y = x × 7. The
            ' white outline plus the black one offset by one pixel give each swatch a bevelled
            ' edge.
            Using pincel As New SolidBrush(ListBox2.Items(x))
                grxcarta2.FillRectangle(pincel, 0, x * 7, 33, 7)
            End Using
            grxcarta2.DrawRectangle(Pens.White, 0, x * 7, 32, 7)
            grxcarta2.DrawRectangle(Pens.Black, 1, x * 7 + 1, 32, 7)
        Next
        grxcarta2.Dispose()
        ' Trims the visible strip to the swatches in use; for example, 10 colours give a height of
        ' 72 pixels.
        carta2.Height = ListBox2.Items.Count * 7 + 2

        ' patronp runs only after ListBox2 holds the new colour set.
        patronp()
    End Sub
    ''' <summary>
    ''' Vets a tick made by the user before hilos1 rebuilds the colour list. ListBox2 still holds
    ''' the count from before this change, so unchecking is refused while it has fewer than 3
    ''' colours (leaving at least 2), and checking is refused once it has more than 152 (allowing at
    ''' most 153). Refused changes are reverted with chie False so the revert does not re-enter this
    ''' handler.
    ''' </summary>
    Private Sub listahilos_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles listahilos.ItemChecked
        If chie = False Then Exit Sub
        ' Threads absent from the image can never stay ticked.
        If e.Item.ImageIndex = 0 Then
            e.Item.Checked = False
            Exit Sub
        End If
        If ListBox2.Items.Count < 3 And e.Item.Checked = False Then
            chie = False
            e.Item.Checked = True
            chie = True
            Exit Sub
        End If
        If ListBox2.Items.Count > 152 And e.Item.Checked = True Then
            chie = False
            e.Item.Checked = False
            chie = True
            Exit Sub
        End If
        hilos1()
    End Sub
    Private Sub listahilos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles listahilos.Resize
        ' Re-flows the icons to the new width.
        listahilos.ArrangeIcons()
    End Sub
    Private Sub Panel4_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.Resize
        ' Centres PictureBox16 in Panel4 with the same 2-pixel border allowance; the coordinates
        ' go negative if the picture is larger than the panel.
        PictureBox16.Location = New Point(Int((Panel4.Width - 2 - PictureBox16.Width) / 2), Int((Panel4.Height - 2 - PictureBox16.Height) / 2))
    End Sub
    ''' <summary>
    ''' Shows all 447 threads (indices 0 to 446 of dmcn) while keeping the current sort option and
    ''' ticks, and greys those whose dmc colour is not among the distinct values of imageninicial.
    ''' Each branch rebuilds the list for one sort option.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If ToolStripMenuItem4.Checked = False Then
            ToolStripMenuItem4.Checked = True
            ToolStripMenuItem5.Checked = False
            chie = False
            ' Index order: item t matches dmcn(t) and dmc(t), with ImageIndex t + 1 so that 0
            ' stays free for absent colours. Ticks are restored by looking each ListBox2 colour up
            ' in dmc, so every such colour must be present in dmc.
            If CartaDMCToolStripMenuItem.Checked = True Then
                listahilos.Items.Clear()
                Dim t As Integer
                For t = 0 To 446
                    listahilos.Items.Add(dmcn(t))
                    listahilos.Items(t).ImageIndex = t + 1
                Next
                Dim colores = (From x In imageninicial Select x).Distinct.ToArray
                For t = 0 To listahilos.Items.Count - 1
                    If Array.IndexOf(colores, dmc(t)) < 0 Then
                        listahilos.Items(t).ImageIndex = 0
                        listahilos.Items(t).ForeColor = Color.LightGray
                    End If
                Next
                Dim i As Integer
                For i = 0 To ListBox2.Items.Count - 1
                    listahilos.Items(Array.IndexOf(dmc, ListBox2.Items(i))).Checked = True
                Next
            ElseIf ToolStripMenuItem28.Checked = True Then
                Dim listahilos1 As String() = New String(446) {}, listahilos2 As String() = New String(446) {}
                Dim listahilos3 As Integer() = New Integer(446) {}, listahilos4 As Integer() = New Integer(446) {}
                Dim listahilos5 As Boolean() = New Boolean(446) {}, listahilos6 As Boolean() = New Boolean(446) {}

                listahilos.Items.Clear()
                Dim t As Integer
                For t = 0 To 446
                    listahilos1(t) = dmcn(t)
                    listahilos3(t) = t + 1
                Next
                Dim colores = (From x In imageninicial Select x).Distinct.ToArray
                For t = 0 To 446
                    If Array.IndexOf(colores, dmc(t)) < 0 Then
                        listahilos3(t) = 0
                    End If
                Next
                Dim i As Integer
                For i = 0 To ListBox2.Items.Count - 1
                    listahilos5(Array.IndexOf(dmc, ListBox2.Items(i))) = True
                Next
                For i = 0 To listahilos.Items.Count - 1
                    listahilos1(i) = listahilos.Items(i).Text
                    listahilos3(i) = listahilos.Items(i).ImageIndex
                    listahilos5(i) = listahilos.Items(i).Checked
                Next
                listahilos2 = (From n In listahilos1
                                   Order By Double.Parse(n)).ToArray
                For i = 0 To listahilos2.Count - 1
                    listahilos4(i) = listahilos3(Array.IndexOf(listahilos1, listahilos2(i)))
                    listahilos6(i) = listahilos5(Array.IndexOf(listahilos1, listahilos2(i)))
                Next
                listahilos.Items.Clear()
                For i = 0 To listahilos2.Count - 1
                    listahilos.Items.Insert(0, listahilos2(i))
                    listahilos.Items(0).ImageIndex = listahilos4(i)
                    listahilos.Items(0).Checked = listahilos6(i)
                    If listahilos4(i) = 0 Then
                        listahilos.Items(0).ForeColor = Color.LightGray
                    End If
                Next
            Else
                Dim listahilos1 As String() = New String(446) {}, listahilos2 As String() = New String(446) {}
                Dim listahilos3 As Integer() = New Integer(446) {}, listahilos4 As Integer() = New Integer(446) {}
                Dim listahilos5 As Boolean() = New Boolean(446) {}, listahilos6 As Boolean() = New Boolean(446) {}

                listahilos.Items.Clear()
                Dim t As Integer
                For t = 0 To 446
                    listahilos1(t) = dmcn(t)
                    listahilos3(t) = t + 1
                Next
                Dim colores = (From x In imageninicial Select x).Distinct.ToArray
                For t = 0 To 446
                    If Array.IndexOf(colores, dmc(t)) < 0 Then
                        listahilos3(t) = 0
                    End If
                Next
                Dim i As Integer
                For i = 0 To ListBox2.Items.Count - 1
                    listahilos5(Array.IndexOf(dmc, ListBox2.Items(i))) = True
                Next
                For i = 0 To listahilos.Items.Count - 1
                    listahilos1(i) = listahilos.Items(i).Text
                    listahilos3(i) = listahilos.Items(i).ImageIndex
                    listahilos5(i) = listahilos.Items(i).Checked
                Next
                listahilos2 = (From n In listahilos1
                                   Order By Int16.Parse(n) Descending).ToArray
                For i = 0 To listahilos2.Count - 1
                    listahilos4(i) = listahilos3(Array.IndexOf(listahilos1, listahilos2(i)))
                    listahilos6(i) = listahilos5(Array.IndexOf(listahilos1, listahilos2(i)))
                Next
                listahilos.Items.Clear()
                For i = 0 To listahilos2.Count - 1
                    listahilos.Items.Insert(0, listahilos2(i))
                    listahilos.Items(0).ImageIndex = listahilos4(i)
                    listahilos.Items(0).Checked = listahilos6(i)
                    If listahilos4(i) = 0 Then
                        listahilos.Items(0).ForeColor = Color.LightGray
                    End If
                Next
            End If
            chie = True
        End If
    End Sub
    ''' <summary>
    ''' Hides threads not in the image by removing every item with ImageIndex 0. After each removal
    ''' the scan restarts from the top. It stops when a pass ends with i equal to Count, either
    ''' because no item matched or because the removed item was the last one.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        If ToolStripMenuItem5.Checked = False Then
            ToolStripMenuItem5.Checked = True
            ToolStripMenuItem4.Checked = False
            chie = False
ini:        Dim i As Integer
            For i = 0 To listahilos.Items.Count - 1
                If listahilos.Items(i).ImageIndex = 0 Then
                    listahilos.Items(i).Remove()
                    Exit For
                End If
            Next
            If i <> listahilos.Items.Count Then GoTo ini

            chie = True
        End If
    End Sub
    ''' <summary>
    ''' Sorts by text read as Int32 ascending; the insertion at index 0 then shows the largest
    ''' number first, as ToolStripMenuItem28 does, but every text must be a whole number.
    ''' </summary>
    Private Sub CartaDMCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CartaDMCToolStripMenuItem.Click
        If CartaDMCToolStripMenuItem.Checked = False Then
            PorColorToolStripMenuItem.Checked = False
            PorIntensidadToolStripMenuItem.Checked = False
            ToolStripMenuItem28.Checked = False
            CartaDMCToolStripMenuItem.Checked = True

            Dim listahilos1(listahilos.Items.Count - 1), listahilos2(listahilos.Items.Count - 1) As String
            Dim listahilos5(listahilos.Items.Count - 1), listahilos6(listahilos.Items.Count - 1) As Integer
            Dim listahilos7(listahilos.Items.Count - 1), listahilos8(listahilos.Items.Count - 1) As Boolean
            Dim i As Integer
            chie = False
            For i = 0 To listahilos.Items.Count - 1
                listahilos1(i) = listahilos.Items(i).Text
                listahilos5(i) = listahilos.Items(i).ImageIndex
                listahilos7(i) = listahilos.Items(i).Checked
            Next
            listahilos2 = (From n In listahilos1
                               Order By Int32.Parse(n)).ToArray
            For i = 0 To listahilos2.Count - 1
                listahilos6(i) = listahilos5(Array.IndexOf(listahilos1, listahilos2(i)))
                listahilos8(i) = listahilos7(Array.IndexOf(listahilos1, listahilos2(i)))
            Next
            listahilos.Items.Clear()
            For i = 0 To listahilos2.Count - 1
                listahilos.Items.Insert(0, listahilos2(i))
                listahilos.Items(0).ImageIndex = listahilos6(i)
                listahilos.Items(0).Checked = listahilos8(i)
                If listahilos6(i) = 0 Then
                    listahilos.Items(0).ForeColor = Color.LightGray
                End If
            Next


            chie = True
        End If
    End Sub
    ''' <summary>
    ''' Sorts by Int16 descending, so after the reversing insertion the smallest number comes first;
    ''' every text must fit in an Int16.
    ''' </summary>
    Private Sub PorIntensidadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PorIntensidadToolStripMenuItem.Click
        If PorIntensidadToolStripMenuItem.Checked = False Then
            PorIntensidadToolStripMenuItem.Checked = True
            ToolStripMenuItem28.Checked = False
            CartaDMCToolStripMenuItem.Checked = False
            PorColorToolStripMenuItem.Checked = False
            Dim listahilos1(listahilos.Items.Count - 1), listahilos2(listahilos.Items.Count - 1) As String
            Dim listahilos5(listahilos.Items.Count - 1), listahilos6(listahilos.Items.Count - 1) As Integer
            Dim listahilos7(listahilos.Items.Count - 1), listahilos8(listahilos.Items.Count - 1) As Boolean
            Dim i As Integer
            chie = False
            For i = 0 To listahilos.Items.Count - 1
                listahilos1(i) = listahilos.Items(i).Text
                listahilos5(i) = listahilos.Items(i).ImageIndex
                listahilos7(i) = listahilos.Items(i).Checked
            Next
            listahilos2 = (From n In listahilos1
                               Order By Int16.Parse(n) Descending).ToArray
            For i = 0 To listahilos2.Count - 1
                listahilos6(i) = listahilos5(Array.IndexOf(listahilos1, listahilos2(i)))
                listahilos8(i) = listahilos7(Array.IndexOf(listahilos1, listahilos2(i)))
            Next
            listahilos.Items.Clear()
            For i = 0 To listahilos2.Count - 1
                listahilos.Items.Insert(0, listahilos2(i))
                listahilos.Items(0).ImageIndex = listahilos6(i)
                listahilos.Items(0).Checked = listahilos8(i)
                If listahilos6(i) = 0 Then
                    listahilos.Items(0).ForeColor = Color.LightGray
                End If
            Next
            chie = True
        End If
    End Sub
End Class
