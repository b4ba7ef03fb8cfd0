Namespace Global.BotonAyuda

    ''' <summary>
    ''' Botón de ayuda; WebAyuda es la acción de la página de ayuda de la demostración.
    ''' </summary>
    Public Class BotonAyuda
        Inherits Button
        Public Property WebAyuda As String
    End Class

End Namespace
