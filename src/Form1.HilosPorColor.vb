' Reorders the thread list by color and saves the base image, alongside small tab and timer
' handlers of the same form. The color sort copies each list item's name, image index and check
' state, turns names into colors through the parallel arrays dmcn and dmc, and groups and orders
' those colors with LINQ queries on how their red, green and blue channels compare. It then turns
' colors back into names and rebuilds the list, carrying each item's image index and check state
' with it. The flag chie is lowered while that rebuild runs and whenever Tab14 is entered, left or
' loses focus, and is raised again once the list is rebuilt.
Option Strict Off
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clicking the item that is already checked returns at once, so the list is only re-sorted
    ''' when switching from another sort mode; the four sort items are kept mutually exclusive by
    ''' hand here.
    ''' </summary>
    Private Sub PorColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PorColorToolStripMenuItem.Click
        If PorColorToolStripMenuItem.Checked = True Then Exit Sub

        PorColorToolStripMenuItem.Checked = True
        PorIntensidadToolStripMenuItem.Checked = False
        ToolStripMenuItem28.Checked = False
        CartaDMCToolStripMenuItem.Checked = False
        ' The wait cursor covers the LINQ work and is set back to Arrow at the end of the handler.
        Me.Cursor = Cursors.WaitCursor


        Dim hila3(), hila5(), hila9(), hila11(), hila13(), hila15(), hila1(), hila7(), hila17(), _
        hilaaux(), ordenaslista() As Drawing.Color
        Dim nombresaux() As String
        ' Snapshot arrays indexed by list position; the upper bound Count - 1 makes them empty for
        ' an empty list. The arrays ending in 2 receive the same data in the new order.
        Dim nombres(listahilos.Items.Count - 1), nombres2(listahilos.Items.Count - 1) As String
        Dim colas(), hilas() As Color
        Dim indices(listahilos.Items.Count - 1), indices2(listahilos.Items.Count - 1) As Integer
        Dim activos(listahilos.Items.Count - 1), activos2(listahilos.Items.Count - 1) As Boolean

        chie = False

        ' The snapshot must be taken before Items.Clear below, which discards the text, image
        ' index and check state.
        For i As Integer = 0 To listahilos.Items.Count - 1
            nombres(i) = listahilos.Items(i).Text
            indices(i) = listahilos.Items(i).ImageIndex
            activos(i) = listahilos.Items(i).Checked
        Next

        nombresaux = nombres.ToArray
        ' dmcn and dmc are parallel: the color of a name is the dmc entry at that name's index in
        ' dmcn. A name missing from dmcn gives index -1, and indexing dmc with it throws.
        ordenaslista = (From valor1 As String In nombresaux Select dmc(Array.IndexOf(dmcn, valor1))).ToArray

        ' CInt makes the channel sum integer arithmetic, so 200+100+50 does not overflow a Byte.
        ' Pure black is left out of every group. This group is R >= G >= B, darkest first:
        ' (200,100,50) scores 55 + 155*2 + 205*3 = 980.
        hila3 = (From valor1 As Color In ordenaslista Select valor1 Where (CInt(valor1.R) + valor1.G + valor1.B) <> 0 And _
            (valor1.R = Math.Max(valor1.R, valor1.G) And valor1.G = Math.Max(valor1.G, valor1.B)) Order By (((255 - valor1.R) + ((255 - valor1.G) * 2) + ((255 - valor1.B) * 3))) Descending).ToArray

        ' Matches colors where green equals blue and both are at least red.
        hila5 = (From valor1 As Color In ordenaslista Select valor1 Where (CInt(valor1.R) + valor1.G + valor1.B) <> 0 And _
            (valor1.B = Math.Max(valor1.R, valor1.G) And valor1.G = Math.Max(valor1.G, valor1.B)) Order By (valor1.R + (valor1.G * 2) + (valor1.B * 3)) Descending).ToArray

        ' Matches colors where red equals green and both are at least blue.
        hila9 = (From valor1 As Color In ordenaslista Select valor1 Where (CInt(valor1.R) + valor1.G + valor1.B) <> 0 And _
         (valor1.G = Math.Max(valor1.R, valor1.G) And valor1.R = Math.Max(valor1.G, valor1.B)) Order By (valor1.B + (valor1.R * 2) + (valor1.G * 3)) Descending).ToArray

        ' Matches colors where blue equals red and both are at least green.
        hila11 = (From valor1 As Color In ordenaslista Select valor1 Where (CInt(valor1.R) + valor1.G + valor1.B) <> 0 And _
         (valor1.B = Math.Max(valor1.R, valor1.G) And valor1.R = Math.Max(valor1.G, valor1.B)) Order By (valor1.G + ((valor1.B * 2) + (valor1.R * 3))) Descending).ToArray

        ' Matches colors whose green is no greater than red or blue.
        hila13 = (From valor1 As Color In ordenaslista Select valor1 Where (CInt(valor1.R) + valor1.G + valor1.B) <> 0 And _
         (valor1.R = Math.Max(valor1.R, valor1.G) And valor1.B = Math.Max(valor1.G, valor1.B)) Order By (valor1.G + ((valor1.R * 2) + (valor1.B * 3))) Descending).ToArray

        ' Matches colors with B >= G >= R.
        hila15 = (From valor1 As Color In ordenaslista Select valor1 Where (CInt(valor1.R) + valor1.G + valor1.B) <> 0 And _
         (valor1.G = Math.Max(valor1.R, valor1.G) And valor1.B = Math.Max(valor1.G, valor1.B)) Order By (((255 - valor1.B) + ((255 - valor1.R) * 2) + ((255 - valor1.G) * 3))) Descending).ToArray


        ' hila1, hila7 and hila17 reuse the filters of hila3, hila5 and hila9 but sort ascending
        ' with other channel weights.
        hila1 = (From valor1 As Color In ordenaslista Select valor1 Where (CInt(valor1.R) + valor1.G + valor1.B) <> 0 And _
        (valor1.R = Math.Max(valor1.R, valor1.G) And valor1.G = Math.Max(valor1.G, valor1.B)) Order By (valor1.B + (valor1.G * 2) + (valor1.R * 3))).ToArray

        hila7 = (From valor1 As Color In ordenaslista Select valor1 Where (CInt(valor1.R) + valor1.G + valor1.B) <> 0 And _
        (valor1.B = Math.Max(valor1.R, valor1.G) And valor1.G = Math.Max(valor1.G, valor1.B)) Order By (valor1.G + (valor1.R * 2) + (valor1.B * 3))).ToArray

        hila17 = (From valor1 As Color In ordenaslista Select valor1 Where (CInt(valor1.R) + valor1.G + valor1.B) <> 0 And _
        (valor1.G = Math.Max(valor1.R, valor1.G) And valor1.R = Math.Max(valor1.G, valor1.B)) Order By (valor1.R + ((valor1.G * 2) + (valor1.B * 3)))).ToArray


        ' Cross join with the pure-black colors: empty when the list has no black, otherwise each
        ' color of the list appears once per black entry.
        colas = (From valor1 As Color In ordenaslista, valor2 In (From valor3 As Color In ordenaslista Select valor3 Where (CInt(valor3.R) + valor3.G + valor3.B) = 0) Select valor1).ToArray

        ' Except removes every occurrence and returns distinct colors. A color with green strictly
        ' above red and blue, such as (50,200,100), matches none of the six filters and remains
        ' here.
        ordenaslista = ordenaslista.Except(hila3).Except(hila5).Except(hila9).Except(hila11) _
            .Except(hila13).Except(hila15).Except(colas).ToArray
        ' From here the six arrays are rebuilt from the remaining colors only, each ordered by a
        ' different key.
        hila3 = (From Str As Color In ordenaslista Order By _
            (CInt(Str.G) + Str.B + ((255 - Str.R) * 2))).ToArray

        hila5 = (From Str As Color In ordenaslista Order By _
            (CInt(Str.B) + Str.R + ((255 - Str.G) * 2))).ToArray

        hila9 = (From Str As Color In ordenaslista Order By _
            (CInt(Str.G) + Str.R + ((255 - Str.B) * 2))).ToArray

        hila11 = (From Str As Color In ordenaslista Order By _
            (CInt(Str.B) + Str.G + ((255 - Str.R) * 2))).ToArray

        hila13 = (From Str As Color In ordenaslista Order By _
            (CInt(Str.R) + Str.G + ((255 - Str.B) * 2))).ToArray

        hila15 = (From Str As Color In ordenaslista Order By _
            (CInt(Str.R) + Str.B + ((255 - Str.G) * 2))).ToArray

        hilaaux = ordenaslista.Except(hila3).Except(hila5).Except(hila9).Except(hila11) _
            .Except(hila13).Except(hila15).Except(colas).ToArray

        hila1 = (From Str As Color In hilaaux Order By _
            (Str.G)).ToArray

        hila7 = (From Str As Color In hilaaux Order By _
            (Str.R)).ToArray

        hila17 = (From Str As Color In hilaaux Order By _
            (Str.B)).ToArray

        hilaaux = hilaaux.Except(hila1).Except(hila7).Except(hila17).ToArray

        hila1 = (From Str As Color In hilaaux Order By _
        (Str.B)).ToArray

        hila7 = (From Str As Color In hilaaux Order By _
        (Str.G)).ToArray

        hila17 = (From Str As Color In hilaaux Order By _
        (Str.R)).ToArray


        hilaaux = hilaaux.Except(hila1).Except(hila7).Except(hila17).Except(hila3).Except(hila5).Except(hila9).Except(hila11) _
            .Except(hila13).Except(hila15).Except(colas).ToArray

        ' Union keeps the first occurrence of each color and drops later duplicates, so a color's
        ' final position is set by the earliest array in this chain that holds it.
        hilas = hila3 _
            .Union(hila13).ToArray.Union(hila15).ToArray.Union(hila5).ToArray.Union(hila7).ToArray.Union(hila17).ToArray _
            .Union(hila9).ToArray.Union(hila11).ToArray.Union(hila1).ToArray.Union(colas).ToArray
        hilas = hilas.Union(hila9).ToArray.Union(hila1).ToArray.Union(hila7).ToArray.Union(hila13).ToArray.Union(hila15).ToArray.Union(hila17).ToArray _
            .Union(hila3).ToArray.Union(hila5).ToArray.Union(hila11).ToArray.Union(colas).ToArray
        hilas = hilas.Union(hilaaux).ToArray.Union(colas).ToArray

        For i = 0 To listahilos.Items.Count - 1
            ' Turns each color back into a name; when two names share a color, IndexOf returns the
            ' first matching one in dmc.
            nombres2(i) = dmcn(Array.IndexOf(dmc, hilas(i)))
        Next

        For i As Integer = 0 To nombres2.Count - 1
            ' The original position of the name locates its saved image index and check state.
            indices2(i) = indices(Array.IndexOf(nombres, nombres2(i)))
            activos2(i) = activos(Array.IndexOf(nombres, nombres2(i)))
        Next

        listahilos.Items.Clear()

        For i As Integer = 0 To nombres2.Count - 1
            ' Inserting at index 0 reverses the order: nombres2 A, B, C is shown as C, B, A.
            listahilos.Items.Insert(0, nombres2(i))
            listahilos.Items(0).ImageIndex = indices2(i)
            listahilos.Items(0).Checked = activos2(i)
            ' Items with image index 0 are drawn in light gray.
            If indices2(i) = 0 Then
                listahilos.Items(0).ForeColor = Color.LightGray
            End If
        Next

        chie = True

        Me.Cursor = Cursors.Arrow
    End Sub



    Private Sub Tab14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tab14.Click
        Barra.Visible = True
    End Sub

    ''' <summary>
    ''' Entering, leaving or losing focus on Tab14 all clear chie, the same flag the color sort
    ''' lowers during its rebuild.
    ''' </summary>
    Private Sub Tab14_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tab14.Enter
        chie = False
    End Sub

    Private Sub Tab14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tab14.Leave
        chie = False
    End Sub




    Private Sub Tab14_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tab14.LostFocus
        chie = False
    End Sub




    ''' <summary>
    ''' Saves PictureBox3's image as the chosen prefix followed by "Base.png", suggesting the
    ''' current prefix text as the file name.
    ''' </summary>
    Private Sub ImagenBaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImagenBaseToolStripMenuItem.Click
        guardar.CheckPathExists = True
        guardar.FileName = prefijo.Text
        guardar.OverwritePrompt = True
        guardar.Title = "Guardar la imagen base. Escriba un prefijo para todos los archivos"

        If guardar.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Refuses to save when that target path is the currently opened file and the file
            ' exists. And evaluates both sides.
            If My.Computer.FileSystem.FileExists(Abrir.FileName) And Abrir.FileName = guardar.FileName & "Base.png" Then
                MsgBox("No se puede guardar. El archivo que tiene abierto '" & Dir(Abrir.FileName) & _
                       "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", MsgBoxStyle.Exclamation, "Error")
            Else
                PictureBox3.Image.Save(guardar.FileName & "Base.png", ImageFormat.Png)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Repaints the whole form on every tick.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Same body as the handler of ImagenBaseToolStripMenuItem, so either menu entry saves the base
    ''' image the same way.
    ''' </summary>
    Private Sub GaurdarImagenBaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GaurdarImagenBaseToolStripMenuItem.Click
        guardar.CheckPathExists = True
        guardar.FileName = prefijo.Text
        guardar.OverwritePrompt = True
        guardar.Title = "Guardar la imagen base. Escriba un prefijo para todos los archivos"

        If guardar.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If My.Computer.FileSystem.FileExists(Abrir.FileName) And Abrir.FileName = guardar.FileName & "Base.png" Then
                MsgBox("No se puede guardar. El archivo que tiene abierto '" & Dir(Abrir.FileName) & _
                       "' coincide con un archivo de esa carpeta. Cambie el prefijo del archivo, cambie de carpeta o cree una nueva vacía", MsgBoxStyle.Exclamation, "Error")
            Else
                PictureBox3.Image.Save(guardar.FileName & "Base.png", ImageFormat.Png)
            End If
        End If
    End Sub

End Class
