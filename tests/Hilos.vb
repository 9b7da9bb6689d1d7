Imports Xunit

Public Class Hilos
    Inherits Ui

    ''' <summary>
    ''' Finds the entry named like index hilo of listadmcn, matching the whole text from the first
    ''' item, so it works whatever order or filter listahilos has.
    ''' </summary>
    Private Function Item(ByVal hilo As Integer) As ListViewItem
        Return f.listahilos.FindItemWithText(CStr(f.listadmcn.Items(hilo)), False, 0, False)
    End Function

    ''' <summary>Opens a picture of the given chart threads and clicks the list, as the user does.</summary>
    Private Sub AbrirHilos(ByVal ParamArray hilos() As Integer)
        ' Each thread gets a band 4 rows high, so AbrirHilos(0, 5, 300) gives rows 0–3, 4–7 and
        ' 8–11, which is why the pattern is read at rows 0, 4 and 8.
        Dim partes As New List(Of Object)
        For Each h In hilos
            partes.Add(Carta()(h))
            partes.Add(4)
        Next
        AbrirImagen(Bandas(6, partes.ToArray()))
        Llamar("listahilos_Click", f.listahilos, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub MarcarHilosFormaElPatronConEllos()
        Dim dmc = Carta()
        AbrirHilos(0, 5, 300)
        Item(5).Checked = True
        Item(300).Checked = True
        ' The two ticked threads become the palette, in the order they were ticked.
        Assert.Equal({dmc(5), dmc(300)}, f.ListBox2.Items.Cast(Of Color).ToArray())
        Dim p = Patron()
        Assert.Equal(dmc(5), p(0, 4))
        Assert.Equal(dmc(300), p(0, 8))
        ' Rows 0–3 hold thread 0, which is not ticked, so they take whichever of the two is nearer
        ' under Distancia; on a tie the <= picks dmc(5).
        Assert.Equal(If(Distancia(dmc(0), dmc(5)) <= Distancia(dmc(0), dmc(300)), dmc(5), dmc(300)), p(0, 0))
        Assert.Equal(2, p.Cast(Of Color).Distinct().Count())

        ' After ToolStripMenuItem12 all three threads of the picture are ticked; unticking thread
        ' 0 then drops it and keeps the other two in their order.
        f.ToolStripMenuItem12.PerformClick()
        Assert.Equal(3, f.listahilos.CheckedItems.Count)
        Item(0).Checked = False
        Assert.Equal({dmc(5), dmc(300)}, f.ListBox2.Items.Cast(Of Color).ToArray())
    End Sub

    ''' <summary>A click on the item's tick box as Mono raises it: MouseDown, the tick, MouseUp, and no Click.</summary>
    Private Sub Marcar(ByVal it As ListViewItem)
        Dim icono = it.GetBounds(ItemBoundsPortion.Icon)
        ' The point lies 8 px left of the icon and 8 px above its bottom.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, icono.Left - 8, icono.Bottom - 8, 0)
        Evento(f.listahilos, "OnMouseDown", e)
        it.Checked = Not it.Checked
        Evento(f.listahilos, "OnMouseUp", e)
    End Sub

    <Fact>
    Public Sub MarcarConElRatonTrasEntrarEnLaPestana()
        Dim dmc = Carta()
        AbrirHilos(0, 5, 300)
        f.Controls.OfType(Of TabControl).Single().SelectedTab = f.Tab14
        ' Enter is raised by hand after the tab is selected, before any mouse tick.
        Evento(f.Tab14, "OnEnter", EventArgs.Empty)
        Marcar(Item(5))
        ' One tick alone leaves the palette empty; it fills only once a second thread is ticked.
        Assert.Equal(0, f.ListBox2.Items.Count)
        Marcar(Item(300))
        Assert.Equal({dmc(5), dmc(300)}, f.ListBox2.Items.Cast(Of Color).ToArray())
        Assert.Equal(dmc(300), Patron()(0, 8))
        Marcar(Item(100))
        ' Thread 100 is not in the picture, so its tick is undone.
        Assert.False(Item(100).Checked)
        Marcar(Item(0))
        Marcar(Item(5))
        ' dmc(0) comes before dmc(300) even though thread 0 was ticked later.
        Assert.Equal({dmc(0), dmc(300)}, f.ListBox2.Items.Cast(Of Color).ToArray())
    End Sub

    <Fact>
    Public Sub LimitesDeLaSeleccion()
        Dim dmc = Carta()
        AbrirHilos(0, 5, 300)
        Item(100).Checked = True
        Assert.False(Item(100).Checked)
        Item(5).Checked = True
        Item(300).Checked = True
        ' With only 5 and 300 ticked, unticking 5 is undone and two threads remain; once thread 0
        ' is ticked as well, the same untick goes through.
        Item(5).Checked = False
        Assert.True(Item(5).Checked)
        Assert.Equal(2, f.ListBox2.Items.Count)
        Item(0).Checked = True
        Item(5).Checked = False
        Assert.Equal({dmc(0), dmc(300)}, f.ListBox2.Items.Cast(Of Color).ToArray())

        ' 160 threads, one 4-row band each.
        AbrirHilos(Enumerable.Range(0, 160).ToArray())
        Poner("chie", False)
        For i = 0 To 151
            f.listahilos.Items(i).Checked = True
        Next
        Poner("chie", True)
        f.listahilos.Items(152).Checked = True
        Assert.Equal(153, f.ListBox2.Items.Count)
        ' The 153rd tick is kept, but the 154th is undone and the palette stays at 153.
        f.listahilos.Items(153).Checked = True
        Assert.False(f.listahilos.Items(153).Checked)
        Assert.Equal(153, f.ListBox2.Items.Count)
    End Sub

    <Fact>
    Public Sub OrdenesYFiltrosConservanIconoYMarca()
        AbrirHilos(0, 5, 300)
        Item(5).Checked = True
        Item(300).Checked = True
        Dim usados = {0, 5, 300}
        ' For each item the icon index is its chart index plus one when the thread is in the
        ' picture, else 0, and only 5 and 300 stay ticked; this must hold after every sort and
        ' filter below.
        Dim comprobar = Sub(cuantos As Integer)
                            Assert.Equal(cuantos, f.listahilos.Items.Count)
                            For Each it As ListViewItem In f.listahilos.Items
                                Dim k = f.listadmcn.Items.IndexOf(it.Text)
                                Assert.Equal(If(usados.Contains(k), k + 1, 0), it.ImageIndex)
                                Assert.Equal(k = 5 OrElse k = 300, it.Checked)
                            Next
                        End Sub
        f.PorIntensidadToolStripMenuItem.PerformClick()
        ' 447 entries while unfiltered; ToolStripMenuItem5 narrows the list to the 3 threads of
        ' the picture and ToolStripMenuItem4 brings back all 447.
        comprobar(447)
        Assert.Equal("150", f.listahilos.Items(0).Text)
        f.PorColorToolStripMenuItem.PerformClick()
        comprobar(447)
        f.ToolStripMenuItem28.PerformClick()
        comprobar(447)
        f.CartaDMCToolStripMenuItem.PerformClick()
        comprobar(447)
        Assert.True(f.CartaDMCToolStripMenuItem.Checked)
        Assert.False(f.PorIntensidadToolStripMenuItem.Checked)
        f.ToolStripMenuItem5.PerformClick()
        comprobar(3)
        f.ToolStripMenuItem4.PerformClick()
        comprobar(447)
        ' After the filter is lifted in chart order, "150" is first again.
        Assert.Equal("150", f.listahilos.Items(0).Text)
    End Sub
End Class
