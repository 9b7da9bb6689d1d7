<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Abrir = New System.Windows.Forms.OpenFileDialog
        Me.guardar = New System.Windows.Forms.SaveFileDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.carpeta = New System.Windows.Forms.FolderBrowserDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.hilos = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Barra = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.puntos = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.zoom = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.AbrirImagenToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.NuevoPatrónDeTextoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GaleríaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GaurdarImagenBaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GuardarImagenPatrónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SalirToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ArchivoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AumentarZoomToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ReducirZoomToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AjustarAMarcoToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.TamañoRealToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.VerAyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LicenciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem
        Me.menu1 = New System.Windows.Forms.MenuStrip
        Me.carta1 = New System.Windows.Forms.PictureBox
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.hs = New System.Windows.Forms.HScrollBar
        Me.vs = New System.Windows.Forms.VScrollBar
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.carta2 = New System.Windows.Forms.PictureBox
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.hs1 = New System.Windows.Forms.HScrollBar
        Me.vs1 = New System.Windows.Forms.VScrollBar
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.fa = New System.Windows.Forms.TextBox
        Me.nci = New System.Windows.Forms.TextBox
        Me.chi = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.PictureBox15 = New System.Windows.Forms.PictureBox
        Me.PictureBox17 = New System.Windows.Forms.PictureBox
        Me.PictureBox18 = New System.Windows.Forms.PictureBox
        Me.PictureBox19 = New System.Windows.Forms.PictureBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.listadmcr = New System.Windows.Forms.ListBox
        Me.listadmcg = New System.Windows.Forms.ListBox
        Me.listadmcb = New System.Windows.Forms.ListBox
        Me.listadmcn = New System.Windows.Forms.ListBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.tab11 = New System.Windows.Forms.TabPage
        Me.CrearBordado = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomX3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomX4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomX5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorDeTelaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VerAyudaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.LicenciaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.PictureBox13 = New System.Windows.Forms.PictureBox
        Me.PictureBox14 = New System.Windows.Forms.PictureBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.tab12 = New System.Windows.Forms.TabPage
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem
        Me.TodasLasHojasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LaHojaActualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ElBordadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LaImagenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImagenBaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GuardarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mm5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mm4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mm3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mm25 = New System.Windows.Forms.ToolStripMenuItem
        Me.TamañoCuadrículaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VerAyudaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.LicenciaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip
        Me.hs2 = New System.Windows.Forms.HScrollBar
        Me.vs2 = New System.Windows.Forms.VScrollBar
        Me.PictureBox11 = New System.Windows.Forms.PictureBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.tracv = New System.Windows.Forms.TrackBar
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox12 = New System.Windows.Forms.PictureBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.trac = New System.Windows.Forms.TrackBar
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.texto1 = New System.Windows.Forms.TextBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.texto2 = New System.Windows.Forms.TextBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.texto3 = New System.Windows.Forms.TextBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.prefijo = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.tab13 = New System.Windows.Forms.TabPage
        Me.ToolStripTextBox7 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.CartaDMCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PorIntensidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PorColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripTextBox8 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripTextBox9 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.VerAyudaToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.LicenciaToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip3 = New System.Windows.Forms.MenuStrip
        Me.listahilos = New System.Windows.Forms.ListView
        Me.PictureBox16 = New System.Windows.Forms.PictureBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.Tab14 = New System.Windows.Forms.TabPage
        Me.Tab1 = New System.Windows.Forms.TabControl
        Me.SuspendLayout()
        '
        'Abrir
        '
        '
        'guardar
        '
        '
        'ColorDialog1
        '
        '
        'FontDialog1
        '
        '
        'carpeta
        '
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        '
        'hilos
        '
        Me.hilos.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.hilos.ImageSize = New System.Drawing.Size(48, 29)
        Me.hilos.TransparentColor = System.Drawing.Color.Transparent
        Me.hilos.Images.Add(Global.GalvaTia.My.Resources.Resources.hilo2)
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(25, 25)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        'Dos símbolos por color (claro y oscuro) para 153 colores
        For i As Integer = 1 To 306
            Me.ImageList1.Images.Add(New System.Drawing.Bitmap(25, 25))
        Next
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        '
        'Barra
        '
        Me.Barra.Size = New System.Drawing.Size(100, 16)
        Me.Barra.Name = "Barra"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Text = "Colores imagen:"
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        '
        'Label2
        '
        Me.Label2.Name = "Label2"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Text = "|"
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Text = "Colores patrón:"
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        '
        'Label3
        '
        Me.Label3.Name = "Label3"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Text = "|"
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Text = "Puntos:"
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        '
        'puntos
        '
        Me.puntos.Name = "puntos"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.Text = "Zoom:"
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        '
        'zoom
        '
        Me.zoom.Text = "1X"
        Me.zoom.Name = "zoom"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Label1, Me.Barra, Me.ToolStripStatusLabel1, Me.Label2, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.Label3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5, Me.puntos, Me.ToolStripStatusLabel6, Me.zoom})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'AbrirImagenToolStripMenuItem2
        '
        Me.AbrirImagenToolStripMenuItem2.Text = "Abrir imagen..."
        Me.AbrirImagenToolStripMenuItem2.Name = "AbrirImagenToolStripMenuItem2"
        '
        'NuevoPatrónDeTextoToolStripMenuItem
        '
        Me.NuevoPatrónDeTextoToolStripMenuItem.Text = "Nuevo patrón de texto..."
        Me.NuevoPatrónDeTextoToolStripMenuItem.Name = "NuevoPatrónDeTextoToolStripMenuItem"
        '
        'GaleríaToolStripMenuItem
        '
        Me.GaleríaToolStripMenuItem.Text = "Galería..."
        Me.GaleríaToolStripMenuItem.Name = "GaleríaToolStripMenuItem"
        '
        'GaurdarImagenBaseToolStripMenuItem
        '
        Me.GaurdarImagenBaseToolStripMenuItem.Text = "Guardar imagen base..."
        Me.GaurdarImagenBaseToolStripMenuItem.Enabled = False
        Me.GaurdarImagenBaseToolStripMenuItem.Name = "GaurdarImagenBaseToolStripMenuItem"
        '
        'GuardarImagenPatrónToolStripMenuItem
        '
        Me.GuardarImagenPatrónToolStripMenuItem.Text = "Guardar imagen del patrón..."
        Me.GuardarImagenPatrónToolStripMenuItem.Enabled = False
        Me.GuardarImagenPatrónToolStripMenuItem.Name = "GuardarImagenPatrónToolStripMenuItem"
        '
        'SalirToolStripMenuItem2
        '
        Me.SalirToolStripMenuItem2.Text = "Salir"
        Me.SalirToolStripMenuItem2.Name = "SalirToolStripMenuItem2"
        '
        'ArchivoToolStripMenuItem1
        '
        Me.ArchivoToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AbrirImagenToolStripMenuItem2, Me.NuevoPatrónDeTextoToolStripMenuItem, Me.GaleríaToolStripMenuItem, Me.GaurdarImagenBaseToolStripMenuItem, Me.GuardarImagenPatrónToolStripMenuItem, Me.SalirToolStripMenuItem2})
        Me.ArchivoToolStripMenuItem1.Text = "Archivo"
        Me.ArchivoToolStripMenuItem1.Name = "ArchivoToolStripMenuItem1"
        '
        'AumentarZoomToolStripMenuItem1
        '
        Me.AumentarZoomToolStripMenuItem1.Text = "Aumentar zoom (+)"
        Me.AumentarZoomToolStripMenuItem1.Name = "AumentarZoomToolStripMenuItem1"
        '
        'ReducirZoomToolStripMenuItem1
        '
        Me.ReducirZoomToolStripMenuItem1.Text = "Reducir zoom (-)"
        Me.ReducirZoomToolStripMenuItem1.Name = "ReducirZoomToolStripMenuItem1"
        '
        'AjustarAMarcoToolStripMenuItem2
        '
        Me.AjustarAMarcoToolStripMenuItem2.Text = "Ajustar a marco (A)"
        Me.AjustarAMarcoToolStripMenuItem2.Name = "AjustarAMarcoToolStripMenuItem2"
        '
        'TamañoRealToolStripMenuItem3
        '
        Me.TamañoRealToolStripMenuItem3.Text = "Tamaño real (R)"
        Me.TamañoRealToolStripMenuItem3.Name = "TamañoRealToolStripMenuItem3"
        '
        'ZoomToolStripMenuItem1
        '
        Me.ZoomToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AumentarZoomToolStripMenuItem1, Me.ReducirZoomToolStripMenuItem1, Me.AjustarAMarcoToolStripMenuItem2, Me.TamañoRealToolStripMenuItem3})
        Me.ZoomToolStripMenuItem1.Text = "Zoom"
        Me.ZoomToolStripMenuItem1.Enabled = False
        Me.ZoomToolStripMenuItem1.Name = "ZoomToolStripMenuItem1"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Text = "153 colores"
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Text = "Nº de colores..."
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem12, Me.ToolStripMenuItem13})
        Me.ToolStripMenuItem6.Text = "Patrón"
        Me.ToolStripMenuItem6.Enabled = False
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        '
        'VerAyudaToolStripMenuItem
        '
        Me.VerAyudaToolStripMenuItem.Text = "Ver ayuda"
        Me.VerAyudaToolStripMenuItem.Name = "VerAyudaToolStripMenuItem"
        '
        'LicenciaToolStripMenuItem
        '
        Me.LicenciaToolStripMenuItem.Text = "Licencia"
        Me.LicenciaToolStripMenuItem.Name = "LicenciaToolStripMenuItem"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerAyudaToolStripMenuItem, Me.LicenciaToolStripMenuItem})
        Me.ToolStripMenuItem16.Text = "Ayuda"
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        '
        'menu1
        '
        Me.menu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem1, Me.ZoomToolStripMenuItem1, Me.ToolStripMenuItem6, Me.ToolStripMenuItem16})
        Me.menu1.Name = "menu1"
        '
        'carta1
        '
        Me.carta1.Location = New System.Drawing.Point(0, 0)
        Me.carta1.Size = New System.Drawing.Size(34, 2)
        Me.carta1.Name = "carta1"
        '
        'PictureBox10
        '
        Me.PictureBox10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PictureBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox10.Size = New System.Drawing.Size(34, 34)
        Me.PictureBox10.Visible = False
        Me.PictureBox10.Name = "PictureBox10"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.PictureBox10)
        Me.Panel11.Controls.Add(Me.carta1)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.AutoScroll = True
        Me.Panel11.Name = "Panel11"
        '
        'hs
        '
        Me.hs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.hs.Maximum = 0
        Me.hs.LargeChange = 1
        Me.hs.Enabled = False
        Me.hs.Name = "hs"
        '
        'vs
        '
        Me.vs.Dock = System.Windows.Forms.DockStyle.Right
        Me.vs.Maximum = 0
        Me.vs.LargeChange = 1
        Me.vs.Enabled = False
        Me.vs.Name = "vs"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Enabled = False
        Me.PictureBox1.Visible = False
        Me.PictureBox1.Name = "PictureBox1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.hs)
        Me.Panel1.Controls.Add(Me.vs)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Name = "Panel1"
        '
        'carta2
        '
        Me.carta2.Location = New System.Drawing.Point(0, 0)
        Me.carta2.Size = New System.Drawing.Size(34, 2)
        Me.carta2.Name = "carta2"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.carta2)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel12.AutoScroll = True
        Me.Panel12.Name = "Panel12"
        '
        'hs1
        '
        Me.hs1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.hs1.Maximum = 0
        Me.hs1.LargeChange = 1
        Me.hs1.Enabled = False
        Me.hs1.Name = "hs1"
        '
        'vs1
        '
        Me.vs1.Dock = System.Windows.Forms.DockStyle.Right
        Me.vs1.Maximum = 0
        Me.vs1.LargeChange = 1
        Me.vs1.Enabled = False
        Me.vs1.Name = "vs1"
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Enabled = False
        Me.PictureBox2.Visible = False
        Me.PictureBox2.Name = "PictureBox2"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.hs1)
        Me.Panel2.Controls.Add(Me.vs1)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Name = "Panel2"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 0.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel11, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel12, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 3, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'fa
        '
        Me.fa.Text = "1"
        Me.fa.Name = "fa"
        '
        'nci
        '
        Me.nci.Name = "nci"
        '
        'chi
        '
        Me.chi.Name = "chi"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.fa)
        Me.Panel5.Controls.Add(Me.nci)
        Me.Panel5.Controls.Add(Me.chi)
        Me.Panel5.Visible = False
        Me.Panel5.Name = "Panel5"
        '
        'PictureBox3
        '
        Me.PictureBox3.Name = "PictureBox3"
        '
        'PictureBox4
        '
        Me.PictureBox4.Name = "PictureBox4"
        '
        'PictureBox5
        '
        Me.PictureBox5.Name = "PictureBox5"
        '
        'PictureBox6
        '
        Me.PictureBox6.Name = "PictureBox6"
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = Global.GalvaTia.My.Resources.Resources.punto10
        Me.PictureBox7.Name = "PictureBox7"
        '
        'PictureBox15
        '
        Me.PictureBox15.Image = Global.GalvaTia.My.Resources.Resources.hilo1
        Me.PictureBox15.Name = "PictureBox15"
        '
        'PictureBox17
        '
        Me.PictureBox17.Image = Global.GalvaTia.My.Resources.Resources.Tela
        Me.PictureBox17.Name = "PictureBox17"
        '
        'PictureBox18
        '
        Me.PictureBox18.Image = Global.GalvaTia.My.Resources.Resources.Conejo30
        Me.PictureBox18.Name = "PictureBox18"
        '
        'PictureBox19
        '
        Me.PictureBox19.Image = Global.GalvaTia.My.Resources.Resources.Tela
        Me.PictureBox19.Name = "PictureBox19"
        '
        'ListBox1
        '
        Me.ListBox1.Name = "ListBox1"
        '
        'ListBox2
        '
        Me.ListBox2.Name = "ListBox2"
        '
        'listadmcr
        '
        Me.listadmcr.Items.AddRange(New Object() {"171", "240", "226", "230", "87", "152", "163", "187", "76", "199", "153", "120", "219", "77", "200", "239", "192", "167", "209", "132", "131", "163", "195", "227", "136", "204", "235", "255", "111", "179", "183", "253", "186", "0", "28", "53", "129", "183", "108", "171", "32", "105", "199", "90", "179", "99", "92", "115", "238", "37", "173", "183", "191", "210", "224", "233", "253", "254", "152", "197", "97", "166", "215", "184", "191", "204", "143", "247", "187", "86", "140", "211", "160", "198", "122", "152", "184", "203", "228", "255", "255", "145", "192", "215", "114", "148", "174", "216", "167", "4", "57", "91", "123", "196", "51", "59", "79", "126", "102", "150", "171", "196", "99", "242", "92", "128", "163", "219", "44", "83", "143", "167", "136", "167", "91", "144", "205", "209", "226", "255", "255", "255", "250", "253", "121", "150", "188", "220", "135", "133", "164", "221", "110", "135", "176", "188", "227", "229", "245", "188", "5", "7", "63", "71", "123", "158", "255", "156", "229", "242", "247", "255", "253", "255", "228", "208", "130", "147", "148", "188", "199", "236", "248", "255", "255", "255", "254", "255", "255", "252", "229", "247", "238", "245", "255", "236", "228", "217", "252", "145", "223", "98", "148", "162", "174", "206", "70", "85", "112", "143", "17", "19", "70", "116", "192", "101", "44", "61", "100", "148", "161", "123", "135", "151", "187", "255", "255", "14", "231", "33", "57", "71", "107", "189", "197", "126", "141", "170", "189", "200", "219", "89", "103", "154", "182", "209", "72", "131", "23", "255", "255", "252", "255", "27", "73", "242", "209", "130", "85", "98", "127", "199", "21", "24", "24", "27", "109", "130", "155", "130", "166", "172", "198", "226", "86", "152", "189", "221", "69", "106", "162", "49", "66", "76", "98", "54", "27", "61", "251", "235", "255", "254", "238", "255", "136", "162", "255", "253", "62", "89", "207", "230", "255", "169", "185", "255", "247", "246", "255", "255", "145", "194", "220", "64", "88", "115", "141", "71", "111", "144", "38", "48", "137", "166", "185", "79", "142", "177", "235", "75", "179", "227", "149", "183", "188", "216", "231", "95", "136", "156", "196", "230", "253", "184", "251", "227", "255", "252", "27", "64", "113", "204", "188", "228", "94", "114", "131", "30", "197", "234", "244", "136", "201", "231", "251", "255", "255", "255", "241", "255", "255", "161", "188", "155", "219", "218", "232", "120", "215", "119", "211", "56", "199", "219", "147", "238", "62", "172", "52", "153", "101", "255", "244", "160", "182", "243", "207", "134", "217", "248", "107", "210", "98", "127", "66", "231", "113", "171", "224", "243", "255", "96", "54", "63", "72", "188", "47", "178", "80", "71", "101", "153", "17", "224", "223", "243", "246", "255", "254", "253", "173", "247", "183", "169", "185", "179", "219", "234", "114", "148", "186", "108", "92", "123", "176", "205", "50", "20", "18", "4", "6", "52", "85", "82", "55", "73", "205", "242", "242", "250", "255", "104", "150", "186", "125", "166", "138"})
        Me.listadmcr.Name = "listadmcr"
        '
        'listadmcg
        '
        Me.listadmcg.Items.AddRange(New Object() {"2", "206", "160", "204", "36", "145", "174", "195", "82", "202", "159", "128", "236", "131", "216", "244", "200", "124", "209", "132", "91", "123", "159", "203", "62", "132", "183", "223", "47", "95", "31", "237", "74", "0", "80", "102", "73", "115", "108", "171", "95", "136", "43", "143", "59", "54", "84", "159", "84", "59", "167", "191", "45", "16", "72", "106", "156", "215", "68", "106", "122", "194", "237", "157", "166", "183", "67", "167", "129", "86", "140", "211", "112", "159", "69", "94", "119", "144", "187", "214", "251", "123", "179", "206", "132", "171", "191", "228", "19", "77", "111", "144", "172", "222", "131", "118", "147", "177", "109", "158", "177", "205", "100", "227", "24", "58", "99", "179", "106", "151", "192", "205", "141", "174", "163", "195", "47", "40", "72", "164", "176", "192", "50", "93", "96", "118", "154", "196", "85", "123", "152", "216", "101", "125", "166", "180", "29", "206", "236", "141", "101", "115", "143", "167", "181", "207", "251", "36", "92", "120", "151", "200", "215", "241", "180", "165", "123", "139", "140", "179", "192", "204", "228", "139", "163", "191", "211", "231", "233", "252", "252", "203", "170", "173", "201", "236", "236", "235", "176", "53", "179", "75", "99", "109", "119", "145", "69", "91", "125", "156", "65", "71", "106", "142", "204", "57", "89", "149", "171", "168", "194", "0", "7", "11", "5", "223", "238", "54", "226", "48", "105", "129", "158", "221", "232", "107", "120", "143", "155", "171", "190", "73", "85", "124", "155", "186", "72", "94", "73", "87", "121", "144", "178", "83", "42", "118", "88", "38", "120", "138", "179", "230", "111", "126", "144", "157", "171", "0", "19", "52", "69", "84", "98", "115", "106", "174", "203", "227", "92", "133", "181", "57", "77", "88", "113", "31", "40", "147", "213", "99", "123", "231", "211", "226", "186", "214", "145", "181", "182", "199", "115", "138", "215", "226", "215", "222", "139", "127", "181", "227", "79", "129", "156", "82", "113", "139", "166", "123", "174", "192", "150", "194", "138", "167", "185", "75", "144", "170", "234", "60", "159", "216", "111", "157", "150", "188", "214", "102", "146", "164", "142", "232", "249", "210", "173", "109", "131", "171", "89", "106", "147", "217", "67", "166", "107", "130", "151", "17", "73", "156", "174", "21", "107", "169", "191", "121", "173", "203", "135", "226", "189", "75", "108", "91", "169", "103", "135", "87", "203", "107", "215", "76", "209", "226", "180", "252", "133", "216", "127", "207", "127", "238", "187", "108", "117", "225", "121", "48", "137", "202", "87", "188", "93", "106", "66", "73", "65", "51", "40", "71", "140", "103", "105", "124", "142", "227", "140", "212", "139", "119", "165", "195", "90", "232", "182", "206", "220", "253", "205", "189", "114", "187", "139", "130", "85", "47", "85", "134", "55", "96", "145", "58", "114", "142", "192", "223", "102", "170", "174", "196", "227", "125", "147", "179", "132", "179", "157", "151", "175", "211", "211", "37", "74", "139", "93", "136", "110"})
        Me.listadmcg.Name = "listadmcg"
        '
        'listadmcb
        '
        Me.listadmcb.Items.AddRange(New Object() {"73", "212", "153", "217", "51", "182", "209", "217", "110", "215", "183", "164", "245", "97", "184", "164", "64", "73", "209", "132", "139", "167", "195", "227", "67", "124", "175", "213", "0", "43", "51", "84", "74", "0", "102", "139", "82", "127", "108", "171", "46", "90", "59", "184", "75", "102", "120", "193", "110", "115", "199", "221", "45", "53", "72", "103", "151", "204", "54", "91", "82", "152", "204", "100", "113", "132", "15", "119", "97", "86", "140", "214", "66", "123", "31", "51", "72", "81", "142", "0", "139", "115", "174", "203", "60", "79", "121", "152", "43", "51", "82", "113", "148", "204", "98", "143", "167", "200", "79", "126", "151", "172", "88", "206", "78", "107", "139", "203", "69", "106", "152", "175", "51", "56", "179", "204", "99", "106", "116", "190", "190", "205", "3", "53", "71", "86", "120", "170", "57", "97", "120", "203", "92", "115", "156", "172", "66", "151", "203", "14", "23", "27", "41", "47", "71", "52", "239", "98", "31", "66", "111", "64", "85", "175", "104", "62", "48", "55", "54", "76", "119", "158", "200", "0", "43", "87", "118", "147", "173", "238", "253", "191", "155", "173", "201", "236", "212", "241", "185", "70", "187", "69", "26", "32", "32", "36", "99", "123", "162", "193", "109", "125", "142", "182", "222", "25", "124", "165", "186", "198", "215", "27", "31", "35", "31", "217", "235", "92", "211", "99", "135", "165", "191", "237", "237", "66", "75", "86", "81", "108", "127", "55", "65", "92", "126", "161", "72", "57", "35", "115", "140", "162", "187", "0", "19", "136", "7", "55", "34", "40", "53", "102", "73", "86", "101", "107", "119", "67", "89", "10", "16", "20", "24", "35", "106", "174", "203", "227", "113", "158", "198", "25", "33", "38", "51", "14", "83", "132", "187", "7", "77", "218", "196", "207", "145", "173", "145", "181", "161", "180", "115", "138", "215", "216", "192", "213", "19", "0", "21", "0", "18", "66", "86", "48", "65", "91", "117", "110", "159", "180", "182", "236", "88", "93", "130", "65", "120", "151", "231", "42", "139", "204", "124", "167", "106", "154", "193", "72", "104", "130", "112", "232", "205", "230", "180", "109", "111", "152", "21", "58", "92", "177", "101", "172", "71", "86", "95", "8", "137", "196", "213", "49", "112", "172", "194", "146", "188", "213", "135", "226", "189", "81", "100", "102", "178", "131", "155", "98", "211", "152", "237", "94", "219", "233", "206", "252", "162", "226", "140", "217", "127", "227", "169", "80", "82", "215", "57", "34", "120", "200", "67", "166", "80", "85", "66", "103", "73", "87", "118", "139", "174", "140", "112", "133", "154", "230", "132", "189", "125", "89", "125", "170", "59", "104", "95", "117", "152", "227", "194", "150", "57", "119", "97", "4", "68", "72", "110", "153", "93", "131", "170", "110", "148", "171", "218", "237", "124", "208", "186", "202", "230", "117", "146", "164", "119", "161", "55", "70", "104", "150", "181", "26", "63", "124", "87", "129", "78"})
        Me.listadmcb.Name = "listadmcb"
        '
        'listadmcn
        '
        Me.listadmcn.Items.AddRange(New Object() {"150", "151", "152", "153", "154", "155", "156", "157", "158", "159", "160", "161", "162", "163", "164", "165", "166", "167", "168", "169", "208", "209", "210", "211", "221", "223", "224", "225", "300", "301", "304", "307", "309", "310", "311", "312", "315", "316", "317", "318", "319", "320", "321", "322", "326", "327", "333", "334", "335", "336", "340", "341", "347", "349", "350", "351", "352", "353", "355", "356", "367", "368", "369", "370", "371", "372", "400", "402", "407", "413", "414", "415", "420", "422", "433", "434", "435", "436", "437", "444", "445", "451", "452", "453", "469", "470", "471", "472", "498", "500", "501", "502", "503", "504", "505", "517", "518", "519", "520", "522", "523", "524", "535", "543", "550", "552", "553", "554", "561", "562", "563", "564", "580", "581", "597", "598", "600", "601", "602", "603", "604", "605", "606", "608", "610", "611", "612", "613", "632", "640", "642", "644", "645", "646", "647", "648", "666", "676", "677", "680", "699", "700", "701", "702", "703", "704", "712", "718", "720", "721", "722", "725", "726", "727", "728", "729", "730", "731", "732", "733", "734", "738", "739", "740", "741", "742", "743", "744", "745", "746", "747", "754", "758", "760", "761", "762", "772", "775", "776", "777", "778", "779", "780", "781", "782", "783", "791", "792", "793", "794", "796", "797", "798", "799", "800", "801", "803", "806", "807", "809", "813", "814", "815", "816", "817", "818", "819", "820", "822", "823", "824", "825", "826", "827", "828", "829", "830", "831", "832", "833", "834", "838", "839", "840", "841", "842", "844", "869", "890", "891", "892", "893", "894", "895", "898", "899", "900", "902", "904", "905", "906", "907", "909", "910", "911", "912", "913", "915", "917", "918", "919", "920", "921", "922", "924", "926", "927", "928", "930", "931", "932", "934", "935", "936", "937", "938", "939", "943", "945", "946", "947", "948", "950", "951", "954", "955", "956", "957", "958", "959", "961", "962", "963", "964", "966", "967", "970", "971", "972", "973", "975", "976", "977", "986", "987", "988", "989", "991", "992", "993", "995", "996", "3011", "3012", "3013", "3021", "3022", "3023", "3024", "3031", "3032", "3033", "3041", "3042", "3045", "3046", "3047", "3051", "3052", "3053", "3064", "3072", "3078", "3325", "3326", "3328", "3340", "3341", "3345", "3346", "3347", "3348", "3350", "3354", "3362", "3363", "3364", "3371", "3607", "3608", "3609", "3685", "3687", "3688", "3689", "3705", "3706", "3708", "3712", "3713", "3716", "3721", "3722", "3726", "3727", "3731", "3733", "3740", "3743", "3746", "3747", "3750", "3752", "3753", "3755", "3756", "3760", "3761", "3765", "3766", "3768", "3770", "3771", "3772", "3773", "3774", "3776", "3777", "3778", "3779", "3781", "3782", "3787", "3790", "3799", "3801", "3802", "3803", "3804", "3805", "3806", "3807", "3808", "3809", "3810", "3811", "3812", "3813", "3814", "3815", "3816", "3817", "3818", "3819", "3820", "3821", "3822", "3823", "3824", "3825", "3826", "3827", "3828", "3829", "3830", "3831", "3832", "3833", "3834", "3835", "3836", "3837", "3838", "3839", "3840", "3841", "3842", "3843", "3844", "3845", "3846", "3847", "3848", "3849", "3850", "3851", "3852", "3853", "3854", "3855", "3856", "3857", "3858", "3859", "3860", "3861", "3862"})
        Me.listadmcn.Name = "listadmcn"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!)
        Me.Label8.Text = "Label8"
        Me.Label8.Name = "Label8"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.PictureBox3)
        Me.Panel15.Controls.Add(Me.PictureBox4)
        Me.Panel15.Controls.Add(Me.PictureBox5)
        Me.Panel15.Controls.Add(Me.PictureBox6)
        Me.Panel15.Controls.Add(Me.PictureBox7)
        Me.Panel15.Controls.Add(Me.PictureBox15)
        Me.Panel15.Controls.Add(Me.PictureBox17)
        Me.Panel15.Controls.Add(Me.PictureBox18)
        Me.Panel15.Controls.Add(Me.PictureBox19)
        Me.Panel15.Controls.Add(Me.ListBox1)
        Me.Panel15.Controls.Add(Me.ListBox2)
        Me.Panel15.Controls.Add(Me.listadmcr)
        Me.Panel15.Controls.Add(Me.listadmcg)
        Me.Panel15.Controls.Add(Me.listadmcb)
        Me.Panel15.Controls.Add(Me.listadmcn)
        Me.Panel15.Controls.Add(Me.Label8)
        Me.Panel15.Visible = False
        Me.Panel15.Name = "Panel15"
        '
        'tab11
        '
        Me.tab11.Controls.Add(Me.TableLayoutPanel1)
        Me.tab11.Controls.Add(Me.menu1)
        Me.tab11.Controls.Add(Me.Panel5)
        Me.tab11.Controls.Add(Me.Panel15)
        Me.tab11.Text = "Imagen"
        Me.tab11.UseVisualStyleBackColor = True
        Me.tab11.Name = "tab11"
        '
        'CrearBordado
        '
        Me.CrearBordado.Text = "Crear bordado"
        Me.CrearBordado.Enabled = False
        Me.CrearBordado.Name = "CrearBordado"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Text = "x1"
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Text = "x2"
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        '
        'ZoomX3ToolStripMenuItem
        '
        Me.ZoomX3ToolStripMenuItem.Text = "x2,7"
        Me.ZoomX3ToolStripMenuItem.Name = "ZoomX3ToolStripMenuItem"
        '
        'ZoomX4ToolStripMenuItem
        '
        Me.ZoomX4ToolStripMenuItem.Text = "x4"
        Me.ZoomX4ToolStripMenuItem.Name = "ZoomX4ToolStripMenuItem"
        '
        'ZoomX5ToolStripMenuItem
        '
        Me.ZoomX5ToolStripMenuItem.Text = "x5"
        Me.ZoomX5ToolStripMenuItem.Name = "ZoomX5ToolStripMenuItem"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Text = "Ajustar a marco"
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem18, Me.ToolStripMenuItem19, Me.ZoomX3ToolStripMenuItem, Me.ZoomX4ToolStripMenuItem, Me.ZoomX5ToolStripMenuItem, Me.ToolStripMenuItem20})
        Me.ToolStripMenuItem17.Text = "Zoom"
        Me.ToolStripMenuItem17.Enabled = False
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        '
        'ColorDeTelaToolStripMenuItem
        '
        Me.ColorDeTelaToolStripMenuItem.Text = "Color de tela..."
        Me.ColorDeTelaToolStripMenuItem.Enabled = False
        Me.ColorDeTelaToolStripMenuItem.Name = "ColorDeTelaToolStripMenuItem"
        '
        'VerAyudaToolStripMenuItem1
        '
        Me.VerAyudaToolStripMenuItem1.Text = "Ver ayuda"
        Me.VerAyudaToolStripMenuItem1.Name = "VerAyudaToolStripMenuItem1"
        '
        'LicenciaToolStripMenuItem1
        '
        Me.LicenciaToolStripMenuItem1.Text = "Licencia"
        Me.LicenciaToolStripMenuItem1.Name = "LicenciaToolStripMenuItem1"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerAyudaToolStripMenuItem1, Me.LicenciaToolStripMenuItem1})
        Me.ToolStripMenuItem21.Text = "Ayuda"
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrearBordado, Me.ToolStripMenuItem17, Me.ColorDeTelaToolStripMenuItem, Me.ToolStripMenuItem21})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'PictureBox9
        '
        Me.PictureBox9.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox9.Enabled = False
        Me.PictureBox9.Visible = False
        Me.PictureBox9.Name = "PictureBox9"
        '
        'PictureBox13
        '
        Me.PictureBox13.Visible = False
        Me.PictureBox13.Name = "PictureBox13"
        '
        'PictureBox14
        '
        Me.PictureBox14.Visible = False
        Me.PictureBox14.Name = "PictureBox14"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.PictureBox13)
        Me.Panel6.Controls.Add(Me.PictureBox14)
        Me.Panel6.Controls.Add(Me.PictureBox9)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Name = "Panel6"
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VScrollBar1.Maximum = 0
        Me.VScrollBar1.LargeChange = 1
        Me.VScrollBar1.Enabled = False
        Me.VScrollBar1.Name = "VScrollBar1"
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HScrollBar1.Maximum = 0
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Enabled = False
        Me.HScrollBar1.Name = "HScrollBar1"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel6, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.VScrollBar1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.HScrollBar1, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'tab12
        '
        Me.tab12.Controls.Add(Me.TableLayoutPanel2)
        Me.tab12.Controls.Add(Me.MenuStrip1)
        Me.tab12.Text = "Bordado"
        Me.tab12.UseVisualStyleBackColor = True
        Me.tab12.Name = "tab12"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Text = "Símbolos"
        Me.ToolStripMenuItem23.CheckOnClick = True
        Me.ToolStripMenuItem23.Checked = True
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Text = "Colores"
        Me.ToolStripMenuItem24.CheckOnClick = True
        Me.ToolStripMenuItem24.Checked = True
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Text = "Tamaño real"
        Me.ToolStripMenuItem25.Checked = True
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.Text = "Ajustar a marco"
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem23, Me.ToolStripMenuItem24, Me.ToolStripMenuItem25, Me.ToolStripMenuItem29})
        Me.ToolStripMenuItem22.Text = "Ver"
        Me.ToolStripMenuItem22.Enabled = False
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        '
        'TodasLasHojasToolStripMenuItem
        '
        Me.TodasLasHojasToolStripMenuItem.Text = "Todas las hojas..."
        Me.TodasLasHojasToolStripMenuItem.Name = "TodasLasHojasToolStripMenuItem"
        '
        'LaHojaActualToolStripMenuItem
        '
        Me.LaHojaActualToolStripMenuItem.Text = "La hoja actual..."
        Me.LaHojaActualToolStripMenuItem.Name = "LaHojaActualToolStripMenuItem"
        '
        'ElBordadoToolStripMenuItem
        '
        Me.ElBordadoToolStripMenuItem.Text = "El bordado..."
        Me.ElBordadoToolStripMenuItem.Enabled = False
        Me.ElBordadoToolStripMenuItem.Name = "ElBordadoToolStripMenuItem"
        '
        'LaImagenToolStripMenuItem
        '
        Me.LaImagenToolStripMenuItem.Text = "La imagen del patrón..."
        Me.LaImagenToolStripMenuItem.Name = "LaImagenToolStripMenuItem"
        '
        'ImagenBaseToolStripMenuItem
        '
        Me.ImagenBaseToolStripMenuItem.Text = "La imagen base..."
        Me.ImagenBaseToolStripMenuItem.Name = "ImagenBaseToolStripMenuItem"
        '
        'GuardarToolStripMenuItem
        '
        Me.GuardarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TodasLasHojasToolStripMenuItem, Me.LaHojaActualToolStripMenuItem, Me.ElBordadoToolStripMenuItem, Me.LaImagenToolStripMenuItem, Me.ImagenBaseToolStripMenuItem})
        Me.GuardarToolStripMenuItem.Text = "Guardar"
        Me.GuardarToolStripMenuItem.Enabled = False
        Me.GuardarToolStripMenuItem.Name = "GuardarToolStripMenuItem"
        '
        'mm5
        '
        Me.mm5.Text = "5 mm"
        Me.mm5.CheckOnClick = True
        Me.mm5.Checked = True
        Me.mm5.Name = "mm5"
        '
        'mm4
        '
        Me.mm4.Text = "4 mm"
        Me.mm4.CheckOnClick = True
        Me.mm4.Name = "mm4"
        '
        'mm3
        '
        Me.mm3.Text = "3 mm"
        Me.mm3.CheckOnClick = True
        Me.mm3.Name = "mm3"
        '
        'mm25
        '
        Me.mm25.Text = "2,5 mm"
        Me.mm25.CheckOnClick = True
        Me.mm25.Name = "mm25"
        '
        'TamañoCuadrículaToolStripMenuItem
        '
        Me.TamañoCuadrículaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mm5, Me.mm4, Me.mm3, Me.mm25})
        Me.TamañoCuadrículaToolStripMenuItem.Text = "Tamaño cuadrícula"
        Me.TamañoCuadrículaToolStripMenuItem.Enabled = False
        Me.TamañoCuadrículaToolStripMenuItem.Name = "TamañoCuadrículaToolStripMenuItem"
        '
        'VerAyudaToolStripMenuItem2
        '
        Me.VerAyudaToolStripMenuItem2.Text = "Ver ayuda"
        Me.VerAyudaToolStripMenuItem2.Name = "VerAyudaToolStripMenuItem2"
        '
        'LicenciaToolStripMenuItem2
        '
        Me.LicenciaToolStripMenuItem2.Text = "Licencia"
        Me.LicenciaToolStripMenuItem2.Name = "LicenciaToolStripMenuItem2"
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerAyudaToolStripMenuItem2, Me.LicenciaToolStripMenuItem2})
        Me.ToolStripMenuItem30.Text = "Ayuda"
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem22, Me.GuardarToolStripMenuItem, Me.TamañoCuadrículaToolStripMenuItem, Me.ToolStripMenuItem30})
        Me.MenuStrip2.Name = "MenuStrip2"
        '
        'hs2
        '
        Me.hs2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.hs2.Maximum = 0
        Me.hs2.LargeChange = 1
        Me.hs2.Enabled = False
        Me.hs2.Name = "hs2"
        '
        'vs2
        '
        Me.vs2.Dock = System.Windows.Forms.DockStyle.Right
        Me.vs2.Maximum = 0
        Me.vs2.LargeChange = 1
        Me.vs2.Enabled = False
        Me.vs2.Name = "vs2"
        '
        'PictureBox11
        '
        Me.PictureBox11.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox11.Size = New System.Drawing.Size(1043, 1475)
        Me.PictureBox11.Enabled = False
        Me.PictureBox11.Visible = False
        Me.PictureBox11.Name = "PictureBox11"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.hs2)
        Me.Panel3.Controls.Add(Me.vs2)
        Me.Panel3.Controls.Add(Me.PictureBox11)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Name = "Panel3"
        '
        'tracv
        '
        Me.tracv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tracv.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tracv.Minimum = -2
        Me.tracv.Maximum = -1
        Me.tracv.Value = -1
        Me.tracv.Enabled = False
        Me.tracv.Name = "tracv"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.tracv)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Name = "Panel9"
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.BackColor = System.Drawing.Color.Red
        Me.Label7.Size = New System.Drawing.Size(8, 8)
        Me.Label7.Visible = False
        Me.Label7.Enabled = False
        Me.Label7.Name = "Label7"
        '
        'PictureBox12
        '
        Me.PictureBox12.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox12.Size = New System.Drawing.Size(218, 218)
        Me.PictureBox12.Enabled = False
        Me.PictureBox12.Visible = False
        Me.PictureBox12.Name = "PictureBox12"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.Controls.Add(Me.PictureBox12)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Name = "Panel7"
        '
        'trac
        '
        Me.trac.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trac.Minimum = 1
        Me.trac.Maximum = 2
        Me.trac.Value = 1
        Me.trac.Enabled = False
        Me.trac.Name = "trac"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.trac)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Name = "Panel8"
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Name = "Label6"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(4, 24)
        Me.CheckBox1.Size = New System.Drawing.Size(76, 20)
        Me.CheckBox1.Text = "Texto 1"
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Name = "CheckBox1"
        '
        'texto1
        '
        Me.texto1.Location = New System.Drawing.Point(84, 24)
        Me.texto1.Size = New System.Drawing.Size(140, 20)
        Me.texto1.Enabled = False
        Me.texto1.Name = "texto1"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(4, 50)
        Me.CheckBox2.Size = New System.Drawing.Size(76, 20)
        Me.CheckBox2.Text = "Texto 2"
        Me.CheckBox2.Enabled = False
        Me.CheckBox2.Name = "CheckBox2"
        '
        'texto2
        '
        Me.texto2.Location = New System.Drawing.Point(84, 50)
        Me.texto2.Size = New System.Drawing.Size(140, 20)
        Me.texto2.Enabled = False
        Me.texto2.Name = "texto2"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(4, 76)
        Me.CheckBox3.Size = New System.Drawing.Size(76, 20)
        Me.CheckBox3.Text = "Texto 3"
        Me.CheckBox3.Enabled = False
        Me.CheckBox3.Name = "CheckBox3"
        '
        'texto3
        '
        Me.texto3.Location = New System.Drawing.Point(84, 76)
        Me.texto3.Size = New System.Drawing.Size(140, 20)
        Me.texto3.Enabled = False
        Me.texto3.Name = "texto3"
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(4, 102)
        Me.CheckBox4.Size = New System.Drawing.Size(76, 20)
        Me.CheckBox4.Text = "Logotipo"
        Me.CheckBox4.Enabled = False
        Me.CheckBox4.Name = "CheckBox4"
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(84, 102)
        Me.PictureBox8.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox8.Enabled = False
        Me.PictureBox8.Name = "PictureBox8"
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(4, 128)
        Me.CheckBox5.Size = New System.Drawing.Size(76, 20)
        Me.CheckBox5.Text = "Fecha"
        Me.CheckBox5.Enabled = False
        Me.CheckBox5.Name = "CheckBox5"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(84, 128)
        Me.DateTimePicker1.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker1.Enabled = False
        Me.DateTimePicker1.Name = "DateTimePicker1"
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(4, 154)
        Me.CheckBox6.Size = New System.Drawing.Size(76, 20)
        Me.CheckBox6.Text = "Prefijo"
        Me.CheckBox6.Enabled = False
        Me.CheckBox6.Name = "CheckBox6"
        '
        'prefijo
        '
        Me.prefijo.Location = New System.Drawing.Point(84, 154)
        Me.prefijo.Size = New System.Drawing.Size(140, 20)
        Me.prefijo.Text = "AH-"
        Me.prefijo.Enabled = False
        Me.prefijo.Name = "prefijo"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 4)
        Me.Label4.Size = New System.Drawing.Size(220, 16)
        Me.Label4.Text = "Pie de cada hoja:"
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 182)
        Me.Label5.Size = New System.Drawing.Size(220, 16)
        Me.Label5.Text = "El prefijo da nombre a los archivos"
        Me.Label5.Name = "Label5"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.CheckBox1)
        Me.Panel10.Controls.Add(Me.texto1)
        Me.Panel10.Controls.Add(Me.CheckBox2)
        Me.Panel10.Controls.Add(Me.texto2)
        Me.Panel10.Controls.Add(Me.CheckBox3)
        Me.Panel10.Controls.Add(Me.texto3)
        Me.Panel10.Controls.Add(Me.CheckBox4)
        Me.Panel10.Controls.Add(Me.PictureBox8)
        Me.Panel10.Controls.Add(Me.CheckBox5)
        Me.Panel10.Controls.Add(Me.DateTimePicker1)
        Me.Panel10.Controls.Add(Me.CheckBox6)
        Me.Panel10.Controls.Add(Me.prefijo)
        Me.Panel10.Controls.Add(Me.Label4)
        Me.Panel10.Controls.Add(Me.Label5)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.AutoScroll = True
        Me.Panel10.Enabled = False
        Me.Panel10.Name = "Panel10"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(4, 4)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown1.Value = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown1.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(70, 6)
        Me.Label9.Size = New System.Drawing.Size(150, 16)
        Me.Label9.Text = "Transparencia"
        Me.Label9.Name = "Label9"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.NumericUpDown1)
        Me.Panel13.Controls.Add(Me.Label9)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel13.Enabled = False
        Me.Panel13.Name = "Panel13"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Panel3, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel9, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel7, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel8, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel10, 2, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel13, 2, 4)
        Me.TableLayoutPanel4.SetRowSpan(Me.Panel3, 5)
        Me.TableLayoutPanel4.SetRowSpan(Me.Panel9, 5)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.RowCount = 5
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'tab13
        '
        Me.tab13.Controls.Add(Me.TableLayoutPanel4)
        Me.tab13.Controls.Add(Me.MenuStrip2)
        Me.tab13.Text = "Hojas"
        Me.tab13.UseVisualStyleBackColor = True
        Me.tab13.Name = "tab13"
        '
        'ToolStripTextBox7
        '
        Me.ToolStripTextBox7.ReadOnly = True
        Me.ToolStripTextBox7.Text = "Ordenar"
        Me.ToolStripTextBox7.Name = "ToolStripTextBox7"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        '
        'CartaDMCToolStripMenuItem
        '
        Me.CartaDMCToolStripMenuItem.Text = "Carta DMC"
        Me.CartaDMCToolStripMenuItem.Checked = True
        Me.CartaDMCToolStripMenuItem.Name = "CartaDMCToolStripMenuItem"
        '
        'PorIntensidadToolStripMenuItem
        '
        Me.PorIntensidadToolStripMenuItem.Text = "Por intensidad"
        Me.PorIntensidadToolStripMenuItem.Name = "PorIntensidadToolStripMenuItem"
        '
        'PorColorToolStripMenuItem
        '
        Me.PorColorToolStripMenuItem.Text = "Por color"
        Me.PorColorToolStripMenuItem.Name = "PorColorToolStripMenuItem"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Text = "Por número"
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        '
        'ToolStripTextBox8
        '
        Me.ToolStripTextBox8.ReadOnly = True
        Me.ToolStripTextBox8.Text = "Mostrar"
        Me.ToolStripTextBox8.Name = "ToolStripTextBox8"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Text = "Todos los hilos"
        Me.ToolStripMenuItem4.Checked = True
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Text = "Sólo los hilos de la imagen"
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        '
        'ToolStripTextBox9
        '
        Me.ToolStripTextBox9.ReadOnly = True
        Me.ToolStripTextBox9.Text = "Marque los hilos del patrón"
        Me.ToolStripTextBox9.Name = "ToolStripTextBox9"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox7, Me.ToolStripSeparator9, Me.CartaDMCToolStripMenuItem, Me.PorIntensidadToolStripMenuItem, Me.PorColorToolStripMenuItem, Me.ToolStripMenuItem28, Me.ToolStripSeparator11, Me.ToolStripTextBox8, Me.ToolStripSeparator12, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripSeparator13, Me.ToolStripTextBox9})
        Me.ToolStripMenuItem3.Text = "Ver"
        Me.ToolStripMenuItem3.Enabled = False
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        '
        'VerAyudaToolStripMenuItem3
        '
        Me.VerAyudaToolStripMenuItem3.Text = "Ver ayuda"
        Me.VerAyudaToolStripMenuItem3.Name = "VerAyudaToolStripMenuItem3"
        '
        'LicenciaToolStripMenuItem3
        '
        Me.LicenciaToolStripMenuItem3.Text = "Licencia"
        Me.LicenciaToolStripMenuItem3.Name = "LicenciaToolStripMenuItem3"
        '
        'ToolStripMenuItem33
        '
        Me.ToolStripMenuItem33.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerAyudaToolStripMenuItem3, Me.LicenciaToolStripMenuItem3})
        Me.ToolStripMenuItem33.Text = "Ayuda"
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        '
        'MenuStrip3
        '
        Me.MenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem33})
        Me.MenuStrip3.Name = "MenuStrip3"
        '
        'listahilos
        '
        Me.listahilos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listahilos.LargeImageList = Me.hilos
        Me.listahilos.View = System.Windows.Forms.View.LargeIcon
        Me.listahilos.Name = "listahilos"
        '
        'PictureBox16
        '
        Me.PictureBox16.Size = New System.Drawing.Size(218, 218)
        Me.PictureBox16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox16.Visible = False
        Me.PictureBox16.Name = "PictureBox16"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.PictureBox16)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Name = "Panel4"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.listahilos, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel4, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'Tab14
        '
        Me.Tab14.Controls.Add(Me.TableLayoutPanel3)
        Me.Tab14.Controls.Add(Me.MenuStrip3)
        Me.Tab14.Text = "Hilos"
        Me.Tab14.UseVisualStyleBackColor = True
        Me.Tab14.Name = "Tab14"
        '
        'Tab1
        '
        Me.Tab1.Controls.Add(Me.tab11)
        Me.Tab1.Controls.Add(Me.tab12)
        Me.Tab1.Controls.Add(Me.tab13)
        Me.Tab1.Controls.Add(Me.Tab14)
        Me.Tab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tab1.ItemSize = New System.Drawing.Size(190, 22)
        Me.Tab1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.Tab1.Name = "Tab1"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.Tab1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.MainMenuStrip = Me.menu1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvriRa Versión 3.0 Demo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomX3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tab13 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents listadmcc As System.Windows.Forms.ListBox
    Friend WithEvents listadmcn As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents vs2 As System.Windows.Forms.VScrollBar
    Friend WithEvents hs2 As System.Windows.Forms.HScrollBar
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents trac As System.Windows.Forms.TrackBar
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents tracv As System.Windows.Forms.TrackBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents prefijo As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents texto3 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents texto2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents texto1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuardarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TodasLasHojasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaHojaActualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElBordadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaImagenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Tab1 As System.Windows.Forms.TabControl
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents Tab14 As System.Windows.Forms.TabPage
    Friend WithEvents MenuStrip3 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox7 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox8 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox9 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator

End Class
