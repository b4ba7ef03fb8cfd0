''' <summary>
''' Sección que lleva cada botón del panel como Valor.
''' </summary>
Public Class Seccion
    Public codigo As String
    Public nombre As String
    Public color As String

    Public Sub New(ByVal codigo As String, ByVal nombre As String, ByVal color As String, ByVal codigo_o_descripcion As String, ByVal colorfondo As String, ByVal posicion As Integer)
        Me.codigo = codigo
        Me.nombre = nombre
        Me.color = color
    End Sub
End Class
