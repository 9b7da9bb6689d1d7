''' <summary>
''' Mirrors typed text into Label1 and reports on Etiqueta1 the font size, rounded to a whole number
''' then divided by ten (14.25 gives 1.4 cm), plus the label's width and height. Choosing a font
''' applies it to both controls and, when the label holds text, calls Form1.abririmagen1, as the
''' open menu item does. On load the form centres itself over Form1's default instance.
''' </summary>
Public Class Form3

    Private Sub TtipoDeLetraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TtipoDeLetraToolStripMenuItem.Click
        If fuente.ShowDialog() <> DialogResult.OK Then Exit Sub
        texto1.Font = fuente.Font
        Label1.Font = fuente.Font
        If Label1.Text <> "" Then Form1.abririmagen1()
    End Sub

    Private Sub texto1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles texto1.TextChanged
        Label1.Text = texto1.Text
        With Etiqueta1
            .Text = "Tamaño de letra mayúscula: " & CInt(Label1.Font.Size) / 10 & " cm. " & "        Patrón de " & Label1.Width & " " & "x" & " " & Label1.Height & " puntos"
        End With
    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(CInt(Form1.Location.X + Form1.Width / 2 - Me.Width / 2), CInt(Form1.Location.Y + Form1.Height / 2 - Me.Height / 2))
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub ABRIRToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ABRIRToolStripMenuItem.Click
        Form1.abririmagen1()
    End Sub
End Class
