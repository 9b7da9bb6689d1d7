Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control field here is Friend, so any code in the same assembly can read it or put a
    ''' different instance in it, not just this form.
    ''' </summary>
    Friend WithEvents listacolores As System.Windows.Forms.ListBox
    ''' <summary>
    ''' ListBox4 and ListBox1 are ordinary ListBox fields; when nothing is selected a ListBox
    ''' reports SelectedIndex as -1, so code that reads their selection must handle that case first.
    ''' </summary>
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' chi1 and chi raise CheckedChanged whenever Checked changes, including when code sets
    ''' Checked, not only when the user clicks.
    ''' </summary>
    Friend WithEvents chi1 As System.Windows.Forms.CheckBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents chi As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Assigning a new Image to a PictureBox does not dispose the previous one, so whoever swaps
    ''' images in these boxes is responsible for disposing the old bitmap.
    ''' </summary>
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Dialog components such as this one are declared WithEvents like the visible controls, so the
    ''' same rule applies: replacing the field moves its Handles-bound handlers to the new object.
    ''' </summary>
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' Abrir and guardar report a chosen path only after ShowDialog returns DialogResult.OK; any
    ''' other result means the user cancelled, and the path should not be used.
    ''' </summary>
    Friend WithEvents Abrir As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Every image added to an ImageList is rescaled to its ImageSize, so pictures stored here lose
    ''' their original dimensions.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents guardar As System.Windows.Forms.SaveFileDialog
    Friend WithEvents listacoloresi As System.Windows.Forms.ListBox
    ''' <summary>
    ''' carpeta gives the chosen folder through SelectedPath after ShowDialog returns.
    ''' </summary>
    Friend WithEvents carpeta As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' listadmcr, listadmcg and listadmcb are three separate ListBox fields, and nothing here ties
    ''' their Items together, so the code that fills them has to keep them in step.
    ''' </summary>
    Friend WithEvents listadmcr As System.Windows.Forms.ListBox
    Friend WithEvents listadmcg As System.Windows.Forms.ListBox
    Friend WithEvents listadmcb As System.Windows.Forms.ListBox
    Friend WithEvents listanombresi As System.Windows.Forms.ListBox
    ''' <summary>
    ''' FontDialog1 returns the chosen font through its Font property.
    ''' </summary>
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents PepeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' Setting Barra.Value outside Minimum..Maximum throws ArgumentOutOfRangeException; with the
    ''' default range of 0 to 100, a value of 101 fails.
    ''' </summary>
    Friend WithEvents Barra As System.Windows.Forms.ToolStripProgressBar
    ''' <summary>
    ''' Label1, Label2 and Label3 are ToolStripStatusLabel items, not Label controls, so they belong
    ''' to StatusStrip1.Items rather than to any Controls collection.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' puntos and zoom are status-strip labels as well; they show only the text written to them and
    ''' never update on their own.
    ''' </summary>
    Friend WithEvents puntos As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents zoom As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Controls on tab11 and tab12 stay hidden while their tab page is not the selected one.
    ''' </summary>
    Friend WithEvents tab11 As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    ''' <summary>
    ''' nci and fa hold their content as a String in Text, so any number typed into them must be
    ''' parsed before use.
    ''' </summary>
    Friend WithEvents nci As System.Windows.Forms.TextBox
    Friend WithEvents fa As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A TableLayoutPanel places its children by row and column, so changing the Location of a
    ''' control inside it has no lasting effect.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A user can drag a scroll bar only up to Maximum - LargeChange + 1; with Maximum 100 and
    ''' LargeChange 10, the highest reachable Value is 91, though code may still set Value to 100.
    ''' </summary>
    Friend WithEvents vs1 As System.Windows.Forms.VScrollBar
    Friend WithEvents vs As System.Windows.Forms.VScrollBar
    Friend WithEvents hs1 As System.Windows.Forms.HScrollBar
    Friend WithEvents hs As System.Windows.Forms.HScrollBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents carta1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents carta2 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' menu1 and MenuStrip1 are two MenuStrip fields, and a form's MainMenuStrip property can point
    ''' at only one of them.
    ''' </summary>
    Friend WithEvents menu1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' A ToolStripMenuItem raises Click both when it is chosen with the mouse and when its
    ''' ShortcutKeys combination, if set, is pressed.
    ''' </summary>
    Friend WithEvents ArchivoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbrirImagenToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AumentarZoomToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReducirZoomToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjustarAMarcoToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TamañoRealToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tab12 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' VScrollBar1 and HScrollBar1 follow the same reachable-range rule as vs and hs.
    ''' </summary>
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' listanombres can hold any object in Items, and it displays each entry through ToString
    ''' unless DisplayMember is set.
    ''' </summary>
    Friend WithEvents listanombres As System.Windows.Forms.ListBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
End Class
