' Renders an enlarged copy of a pixel grid into a PictureBox and updates the status labels that
' describe it. The accumulated zoom factor lives in fa.Text, so each call multiplies it by the new
' factor before drawing. The pixel colours come from the two form-level arrays rather than from
' the source image, and each column drawn advances the Barra progress bar. zoom3 also places the
' result inside a panel and sets up the scroll bars, while zoom31 only draws and resizes.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Colour of each pixel, indexed (x, y), drawn when the source box is PictureBox3 and always
    ''' used for the distinct-colour count.
    ''' </summary>
    Dim imageninicial(,) As Color
    ''' <summary>
    ''' Colour grid drawn for any other source box, indexed the same way.
    ''' </summary>
    Dim imagenpatron(,) As Color
    ''' <summary>
    ''' When set, one of the distinct colours is reported as transparency rather than counted.
    ''' </summary>
    Dim transparencia As Boolean

    ''' <summary>
    ''' x = -1 centres the image in the panel; otherwise (x, y) is the scaled point placed at the
    ''' panel's centre.
    ''' </summary>
    Private Sub zoom3(ByVal texto As String, ByVal imageno As PictureBox, ByVal imagenm As PictureBox, ByVal factor As Double, ByVal panel As Panel, ByVal h As ScrollBar, ByVal v As ScrollBar, ByVal x As Integer, ByVal y As Integer)
        Me.Cursor = Cursors.WaitCursor
        fa.Text = factor * fa.Text
        Dim distintos() As Object = imageninicial.Cast(Of Object).Distinct.ToArray
        ' An array with no distinct colours still reports 1.
        If distintos.Count > 1 Then Label2.Text = distintos.Count Else Label2.Text = 1
        If transparencia Then Label2.Text = Val(Label2.Text) - 1 & " + T"
        ' Rounds to two decimals, e.g. 1.234 becomes 123 / 100 = 1.23.
        zoom.Text = CInt(CSng(fa.Text) * 100) / 100 & "X"
        puntos.Text = PictureBox3.Image.Width & " x " & PictureBox3.Image.Height
        Label1.Text = texto
        StatusStrip1.Refresh()
        imagenm.Image = New Bitmap(CInt(imageno.Image.Width * CSng(fa.Text)), CInt(imageno.Image.Height * CSng(fa.Text)))
        Dim g As Graphics = Graphics.FromImage(imagenm.Image)
        ' Both axes use the width ratio, so each source pixel filled as a 1x1 rectangle becomes a
        ' fa-sized block.
        g.ScaleTransform(imagenm.Image.Width / imageno.Image.Width, imagenm.Image.Width / imageno.Image.Width)
        Barra.Maximum = imageno.Image.Width - 1
        If imageno.Equals(PictureBox3) Then
            For w = 0 To imageno.Image.Width - 1
                For z = 0 To imageno.Image.Height - 1
                    Using pincel As New SolidBrush(imageninicial(w, z))
                        g.FillRectangle(pincel, w, z, 1, 1)
                    End Using
                Next
                Barra.Value = w
            Next
        ElseIf imagenpatron.Length > 0 Then
            For w = 0 To imageno.Image.Width - 1
                For z = 0 To imageno.Image.Height - 1
                    Using pincel As New SolidBrush(imagenpatron(w, z))
                        g.FillRectangle(pincel, w, z, 1, 1)
                    End Using
                Next
                Barra.Value = w
            Next
        End If
        imagenm.Width = imagenm.Image.Width
        imagenm.Height = imagenm.Image.Height
        ' The bars run from a negative Minimum up to 0, so a bar's value matches the image's left
        ' or top offset.
        h.Maximum = 0
        v.Maximum = 0
        If x = -1 Then
            ' The 2 subtracted is the space the panel loses to its border; a 500-wide image in a
            ' 302-wide panel gets Left = Int((300 - 500) / 2) = -100.
            imagenm.Location = New Point(Int((panel.Width - 2 - imagenm.Width) / 2), Int((panel.Height - 2 - imagenm.Height) / 2))
            If imagenm.Width > (panel.Width - 2) Then
                ' In that example Minimum = 300 - 500 = -200, so the bar covers offsets -200 to 0.
                h.Minimum = (panel.Width - 2) - (imagenm.Width)
                h.Enabled = True
            Else
                h.Enabled = False
            End If
            If imagenm.Height > (panel.Height - 2) Then
                v.Minimum = (panel.Height - 2) - (imagenm.Height)
                v.Enabled = True
            Else
                v.Enabled = False
            End If
        Else
            ' Moving the image left by x puts source column x at the panel's horizontal centre; y
            ' does the same vertically.
            imagenm.Location = New Point(Int(-x + (panel.Width / 2) - 1), Int(-y + (panel.Height / 2) - 1))
            If imagenm.Width > (panel.Width - 2) Then
                h.Minimum = (panel.Width - 2) - (imagenm.Width)
                h.Enabled = True
            Else
                h.Enabled = False
            End If
            If imagenm.Height > (panel.Height - 2) Then
                v.Minimum = (panel.Height - 2) - (imagenm.Height)
                v.Enabled = True
            Else
                v.Enabled = False
            End If
        End If
        ' The bars start at the offset set above, kept within their range, so they reflect it.
        h.Value = Math.Max(h.Minimum, Math.Min(0, imagenm.Left))
        ' In the centred example h.Value = Max(-200, Min(0, -100)) = -100, and an image smaller
        ' than the panel clamps to 0.
        v.Value = Math.Max(v.Minimum, Math.Min(0, imagenm.Top))
        Barra.Value = 0
        Me.Cursor = Cursors.Arrow
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Draws and resizes like zoom3, but it leaves position and scroll bars alone and draws from
    ''' imagenpatron without checking its length.
    ''' </summary>
    Private Sub zoom31(ByVal texto As String, ByVal imageno As PictureBox, ByVal imagenm As PictureBox, ByVal factor As Double, ByVal panel As Panel, ByVal h As ScrollBar, ByVal v As ScrollBar, ByVal x As Integer, ByVal y As Integer)
        Me.Cursor = Cursors.WaitCursor
        fa.Text = factor * fa.Text
        Dim distintos() As Object = imageninicial.Cast(Of Object).Distinct.ToArray
        If distintos.Count > 1 Then Label2.Text = distintos.Count Else Label2.Text = 1
        If transparencia Then Label2.Text = Val(Label2.Text) - 1 & " + T"
        zoom.Text = CInt(CSng(fa.Text) * 100) / 100 & "X"
        puntos.Text = PictureBox3.Image.Width & " x " & PictureBox3.Image.Height
        Label1.Text = texto
        StatusStrip1.Refresh()
        imagenm.Image = New Bitmap(CInt(imageno.Image.Width * CSng(fa.Text)), CInt(imageno.Image.Height * CSng(fa.Text)))
        Dim g As Graphics = Graphics.FromImage(imagenm.Image)
        g.ScaleTransform(imagenm.Image.Width / imageno.Image.Width, imagenm.Image.Width / imageno.Image.Width)
        Barra.Maximum = imageno.Image.Width - 1
        If imageno.Equals(PictureBox3) Then
            For w = 0 To imageno.Image.Width - 1
                For z = 0 To imageno.Image.Height - 1
                    Using pincel As New SolidBrush(imageninicial(w, z))
                        g.FillRectangle(pincel, w, z, 1, 1)
                    End Using
                Next
                Barra.Value = w
            Next
        Else
            For w = 0 To imageno.Image.Width - 1
                For z = 0 To imageno.Image.Height - 1
                    Using pincel As New SolidBrush(imagenpatron(w, z))
                        g.FillRectangle(pincel, w, z, 1, 1)
                    End Using
                Next
                Barra.Value = w
            Next
        End If
        imagenm.Width = imagenm.Image.Width
        imagenm.Height = imagenm.Image.Height
        Barra.Value = 0
        Me.Cursor = Cursors.Arrow
        g.Dispose()
    End Sub

End Class
