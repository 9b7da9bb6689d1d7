Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Xunit

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window as the program makes it (its default instance, the one Form3 and Form4 call),
''' and the private members where a dialog would hand on.
''' </summary>
Public MustInherit Class Ui
    Implements IDisposable

    Protected ReadOnly f As Form1

    Protected Sub New()
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        f = GalvaTia.My.MyProject.Forms.Form1
        f.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        GalvaTia.My.MyProject.Forms.Form4 = Nothing
        GalvaTia.My.MyProject.Forms.Form3 = Nothing
        GalvaTia.My.MyProject.Forms.Form2 = Nothing
        GalvaTia.My.MyProject.Forms.Form1 = Nothing
    End Sub

    Protected Function Llamar(ByVal nombre As String, ByVal ParamArray args() As Object) As Object
        Try
            Return GetType(Form1).GetMethod(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(f, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Protected Function Campo(ByVal nombre As String) As Object
        Return GetType(Form1).GetField(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
    End Function

    Protected Sub Poner(ByVal nombre As String, ByVal valor As Object)
        GetType(Form1).GetField(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, valor)
    End Sub

    ''' <summary>Raises a control's own event through its protected On... method (OnMouseUp, OnEnter...).</summary>
    Protected Shared Sub Evento(ByVal control As Control, ByVal metodo As String, ByVal args As EventArgs)
        control.GetType().GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {args})
    End Sub

    ''' <summary>The 447 threads of the chart, in its order.</summary>
    Protected Function Carta() As Color()
        Return CType(Campo("dmc"), Color())
    End Function

    Protected Function Patron() As Color(,)
        Return CType(Campo("imagenpatron"), Color(,))
    End Function

    ''' <summary>Opens a picture where the gallery hands it on: Form4.p2, then abririmagen2.</summary>
    Protected Sub AbrirImagen(ByVal b As Bitmap)
        GalvaTia.My.MyProject.Forms.Form4.p2.Image = b
        f.abririmagen2()
    End Sub

    Protected Shared Function Degradado(ByVal w As Integer, ByVal h As Integer) As Bitmap
        Dim b As New Bitmap(w, h)
        For x = 0 To w - 1
            For y = 0 To h - 1
                b.SetPixel(x, y, Color.FromArgb(x * 255 \ w, y * 255 \ h, 255 - x * 255 \ w))
            Next
        Next
        Return b
    End Function

    ''' <summary>A picture of horizontal bands, each of the given colour and height.</summary>
    Protected Shared Function Bandas(ByVal w As Integer, ByVal ParamArray partes() As Object) As Bitmap
        Dim alto As Integer = 0
        For i = 1 To partes.Length - 1 Step 2
            alto += CInt(partes(i))
        Next
        Dim b As New Bitmap(w, alto)
        Dim y As Integer = 0
        For i = 0 To partes.Length - 1 Step 2
            For n = 1 To CInt(partes(i + 1))
                For x = 0 To w - 1
                    b.SetPixel(x, y, CType(partes(i), Color))
                Next
                y += 1
            Next
        Next
        Return b
    End Function

    ''' <summary>
    ''' The text is on the sheet as the program draws it: rendered alone at the same place, in
    ''' the sheet's coordinates (origin 59, 50), each of its pixels is on the sheet.
    ''' </summary>
    Protected Shared Sub Escrito(ByVal hoja As Image, ByVal texto As String, ByVal fuente As Font, ByVal x As Single, ByVal y As Single)
        Dim h = CType(hoja, Bitmap)
        Using ref As New Bitmap(h.Width, h.Height), g = Graphics.FromImage(ref)
            g.TranslateTransform(59, 50)
            g.FillRectangle(Brushes.White, -59, -50, ref.Width + 1, ref.Height + 1)
            g.DrawString(texto, fuente, Brushes.Black, x, y)
            Dim caja = g.MeasureString(texto, fuente)
            For i = CInt(59 + x) To CInt(59 + x + caja.Width) - 1
                For j = CInt(50 + y) To CInt(50 + y + caja.Height) - 1
                    If ref.GetPixel(i, j).ToArgb() <> -1 Then Assert.True(ref.GetPixel(i, j) = h.GetPixel(i, j), texto & " no está en la hoja")
                Next
            Next
        End Using
    End Sub

    Protected Shared Function Distancia(ByVal a As Color, ByVal b As Color) As Integer
        Return Math.Abs(CInt(a.R) - b.R) + Math.Abs(CInt(a.G) - b.G) + Math.Abs(CInt(a.B) - b.B)
    End Function
End Class
