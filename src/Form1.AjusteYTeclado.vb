' Handles keyboard zoom and fitting for the form's two image views: the base view, drawn into
' PictureBox1 from PictureBox3, and the pattern view, drawn into PictureBox2 from PictureBox4 only
' while PictureBox2 is enabled. Each key handler and fitting routine redraws the base view first
' and the pattern view second, through zoom3 or zoom31. Afterwards it sets Label1 to "Terminado",
' starts Timer1 and updates the check marks of the related menu items. Activating the form shows
' PictureBox11 and deactivating it hides it.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods declared with Handles clauses bind to these controls' events.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents listahilos As System.Windows.Forms.ListView
    Friend WithEvents hilos As System.Windows.Forms.ImageList
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents CartaDMCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorIntensidadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents ImagenBaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents GaurdarImagenBaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuardarImagenPatrónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox18 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents VerAyudaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicenciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerAyudaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicenciaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerAyudaToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicenciaToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerAyudaToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicenciaToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuevoPatrónDeTextoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TamañoCuadrículaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mm5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mm4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mm3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mm25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GaleríaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents ColorDeTelaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomX4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomX5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrearBordado As System.Windows.Forms.ToolStripMenuItem


    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        PictureBox11.Visible = True
    End Sub

    Private Sub Form1_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        PictureBox11.Visible = False
    End Sub

    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        ' Keys are ignored entirely while PictureBox1 is disabled.
        If PictureBox1.Enabled = False Then
            Exit Sub
        End If
        Select Case e.KeyChar
            Case "+"c : Dim op As Double
                ' The current scale is read from fa.Text with CDbl, which throws if the text is
                ' not numeric.
                Dim opz As Double : opz = CDbl(fa.Text)

                ' op is the step needed to reach a scale of 10, capped at doubling. At a scale of
                ' exactly 10 the step is 1 and the key does nothing. For example, opz 4 gives 2.5,
                ' capped to 2, while opz 8 gives 1.25, used as is.
                op = 10 / opz
                If op = 1 Then Exit Sub
                If op > 2 Then op = 2

                ' The scaled base image is held to an 18,000,000-pixel budget. If the current
                ' scaled area already equals it, nothing happens; otherwise a step that would
                ' exceed it is reduced so the new area lands on it.
                If CInt(PictureBox3.Image.Width * PictureBox3.Image.Height * (opz ^ 2)) <> 18000000 Then
                    If PictureBox3.Image.Width * PictureBox3.Image.Height * (op * opz) ^ 2 > 18000000 Then
                        ' For example, a 1000×1000 source at opz 4 would reach 64,000,000 pixels
                        ' with op 2, so op becomes sqrt(18)/4 ≈ 1.06, for a total scale of about
                        ' 4.24.
                        op = Math.Sqrt(18000000 / PictureBox3.Image.Width / PictureBox3.Image.Height) / opz
                    End If
                    zoom3("Ampliando la imagen base...", PictureBox3, PictureBox1, op, Me.Panel1, Me.hs, Me.vs, -1, -1)
                    If PictureBox2.Enabled Then
                        ' The pattern view is redrawn with factor 1 after the base view, and only
                        ' when PictureBox2 is enabled; every branch below repeats this pairing.
                        zoom3("Ampliando la imagen del patrón...", PictureBox4, PictureBox2, 1, Me.Panel2, Me.hs1, Me.vs1, -1, -1)
                    End If
                    ' A manual zoom clears both the fit-to-frame and the real-size check marks.
                    AjustarAMarcoToolStripMenuItem2.Checked = False
                    TamañoRealToolStripMenuItem3.Checked = False
                    Label1.Text = "Terminado"
                    Timer1.Start()
                End If

            ' Zooming out is refused when either view is under 4 pixels in width or height;
            ' otherwise factor 0.5 halves the base view.
            Case "-"c : If PictureBox1.Width < 4 Or PictureBox1.Height < 4 Or PictureBox2.Width < 4 Or PictureBox2.Height < 4 Then
                    MsgBox("Zoom demasiado pequeño", MsgBoxStyle.Information)
                    Exit Sub
                End If
                zoom3("Reduciendo la imagen base...", PictureBox3, PictureBox1, 0.5, Me.Panel1, Me.hs, Me.vs, -1, -1)
                If PictureBox2.Enabled Then
                    zoom3("Reduciendo la imagen del patrón...", PictureBox4, PictureBox2, 1, Me.Panel2, Me.hs1, Me.vs1, -1, -1)
                End If
                AjustarAMarcoToolStripMenuItem2.Checked = False
                TamañoRealToolStripMenuItem3.Checked = False
                Label1.Text = "Terminado"
                Timer1.Start()
            ' When chi is unchecked, ajuste does nothing, yet the label and timer are still set
            ' here.
            Case "a"c, "A"c : Call ajuste()
                Label1.Text = "Terminado"
                Timer1.Start()
            ' Real size passes the ratio of source width to displayed width. For example, a
            ' 2000-pixel source shown at 500 pixels gives a factor of 4.
            Case "r"c, "R"c : zoom3("Dibujando a tamaño real la imagen original...", PictureBox3, PictureBox1, PictureBox3.Image.Width / PictureBox1.Image.Width, Me.Panel1, Me.hs, Me.vs, -1, -1)
                If PictureBox2.Enabled Then
                    zoom3("Dibujando el patrón a tamaño de la imagen original...", PictureBox4, PictureBox2, 1, Me.Panel2, Me.hs1, Me.vs1, -1, -1)
                End If
                AjustarAMarcoToolStripMenuItem2.Checked = False
                TamañoRealToolStripMenuItem3.Checked = True
                Label1.Text = "Terminado"
                Timer1.Start()
        End Select
    End Sub
    ''' <summary>
    ''' Fits the base view to Panel1 along whichever side is tighter, but only when chi is checked.
    ''' It leaves fit-to-frame checked and real size unchecked.
    ''' </summary>
    Sub ajuste()
        If chi.Checked = False Then Exit Sub
        Dim ancho_imagen As Integer = PictureBox1.Image.Width
        Dim alto_imagen As Integer = PictureBox1.Image.Height
        Dim ancho1 As Integer = Panel1.Width
        Dim alto1 As Integer = Panel1.Height
        ' "/" is floating-point division, so the aspect ratios compare as fractions. For example,
        ' an 800×600 image (0.75) in a 400×400 panel (1.0) takes the width branch with factor
        ' 398/800 ≈ 0.50.
        If alto_imagen / ancho_imagen > alto1 / ancho1 Then
            ' Subtracting 2 pixels from the panel side keeps the fitted image slightly smaller
            ' than the panel.
            zoom3("Ajustando imagen base...", PictureBox3, PictureBox1, (Panel1.Height - 2) / PictureBox1.Image.Height, Me.Panel1, Me.hs, Me.vs, -1, -1)
            If PictureBox2.Enabled Then
                zoom3("Ajustando imagen del patrón...", PictureBox4, PictureBox2, 1, Me.Panel2, Me.hs1, Me.vs1, -1, -1)
            End If
        Else
            zoom3("Ajustando imagen base...", PictureBox3, PictureBox1, (Panel1.Width - 2) / PictureBox1.Image.Width, Me.Panel1, Me.hs, Me.vs, -1, -1)
            If PictureBox2.Enabled Then
                zoom3("Ajustando imagen del patrón...", PictureBox4, PictureBox2, 1, Me.Panel2, Me.hs1, Me.vs1, -1, -1)
            End If
        End If
        Label1.Text = "Terminado"
        Timer1.Start()
        AjustarAMarcoToolStripMenuItem2.Checked = True
        TamañoRealToolStripMenuItem3.Checked = False
    End Sub


    ''' <summary>
    ''' Uses the same chi guard and aspect test as ajuste, but calls zoom31 with factor 1 in both
    ''' branches. It then checks ToolStripMenuItem23, 24 and 25 and unchecks ToolStripMenuItem29.
    ''' </summary>
    Sub ajuste1()
        If chi.Checked = False Then Exit Sub
        Dim ancho_imagen As Integer = PictureBox1.Image.Width
        Dim alto_imagen As Integer = PictureBox1.Image.Height
        Dim ancho1 As Integer = Panel1.Width
        Dim alto1 As Integer = Panel1.Height
        If alto_imagen / ancho_imagen > alto1 / ancho1 Then
            zoom31("Ajustando imagen base...", PictureBox3, PictureBox1, 1, Me.Panel1, Me.hs, Me.vs, -1, -1)
            If PictureBox2.Enabled Then
                zoom31("Ajustando imagen del patrón...", PictureBox4, PictureBox2, 1, Me.Panel2, Me.hs1, Me.vs1, -1, -1)
            End If
        Else
            zoom31("Ajustando imagen base...", PictureBox3, PictureBox1, 1, Me.Panel1, Me.hs, Me.vs, -1, -1)
            If PictureBox2.Enabled Then
                zoom31("Ajustando imagen del patrón...", PictureBox4, PictureBox2, 1, Me.Panel2, Me.hs1, Me.vs1, -1, -1)
            End If
        End If
        Label1.Text = "Terminado"
        Timer1.Start()
        ToolStripMenuItem23.Checked = True
        ToolStripMenuItem24.Checked = True
        ToolStripMenuItem25.Checked = True
        ToolStripMenuItem29.Checked = False
    End Sub

End Class
