' Adds a color's red, green and blue bytes into a Short (at most 765), and returns values
' unchanged.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Shared Function SumaComponentes(ByVal colorOrigen As Color) As Short
        Return CShort(colorOrigen.R) + colorOrigen.G + colorOrigen.B
    End Function

    Private Shared Function Identidad(ByVal valor As Object) As Object
        Return valor
    End Function
End Class
