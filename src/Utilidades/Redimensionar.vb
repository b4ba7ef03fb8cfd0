Imports System.Data.OleDb
Imports System.IO

Namespace Global.Utilidades

    ''' <summary>
    ''' Ajusta los formularios al tamaño de la pantalla y abre la ayuda.
    ''' </summary>
    Public Class Redimensionar

        Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal procesador As String)
        End Sub

        'Tamaño al que se ajusta el formulario: el área de trabajo de la pantalla
        Public Sub ObtenerDimensiones(ByRef ancho As Double, ByRef alto As Double)
            ancho = Screen.PrimaryScreen.WorkingArea.Width
            alto = Screen.PrimaryScreen.WorkingArea.Height
        End Sub

        ''' <summary>
        ''' Escala el formulario y todos sus controles, posición, tamaño y letra, del tamaño viejo al
        ''' nuevo. Con mantenerFuente no se cambia la letra.
        ''' </summary>
        Public Sub CambiarTamaño(ByVal form As Form, ByVal anchoViejo As Double, ByVal altoViejo As Double, ByVal anchoNuevo As Double, ByVal altoNuevo As Double, ByVal mantenerFuente As Boolean)
            Dim fx As Double = anchoNuevo / anchoViejo
            Dim fy As Double = altoNuevo / altoViejo
            Dim controles As New List(Of Control)
            ListarControles(form, controles)
            'Las letras se leen antes de cambiar ninguna, porque los hijos heredan la del padre
            Dim fuentes As List(Of Font) = controles.Select(Function(c) c.Font).ToList()
            form.Size = New Size(CInt(anchoNuevo), CInt(altoNuevo))
            For i As Integer = 0 To controles.Count - 1
                Dim c As Control = controles(i)
                If Not mantenerFuente Then c.Font = New Font(fuentes(i).FontFamily, CSng(fuentes(i).Size * Math.Min(fx, fy)), fuentes(i).Style)
                If c IsNot form Then c.SetBounds(CInt(c.Left * fx), CInt(c.Top * fy), CInt(c.Width * fx), CInt(c.Height * fy))
            Next
        End Sub

        Private Sub ListarControles(ByVal c As Control, ByVal controles As List(Of Control))
            controles.Add(c)
            For Each hijo As Control In c.Controls
                ListarControles(hijo, controles)
            Next
        End Sub

        'Reduce el formulario a las cuatro quintas partes
        Public Sub ReducirResolucion(ByVal form As Form)
            CambiarTamaño(form, form.Width, form.Height, form.Width * 0.8, form.Height * 0.8, False)
        End Sub

        ''' <summary>
        ''' Abre la página de ayuda como el sistema abre un documento; webText es la acción de la
        ''' demostración, que va tras "#" en la dirección de la página.
        ''' </summary>
        Public Sub AbrirAyuda(ByVal webText As String, ByVal pagina As String)
            Dim direccion As String = New Uri(Path.GetFullPath(pagina.Replace("\", Path.DirectorySeparatorChar))).AbsoluteUri
            If webText <> "" Then direccion &= "#" & webText
            'En Linux el sistema abre los documentos con xdg-open
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Process.Start("xdg-open", """" & direccion & """")
            Else
                Process.Start(direccion)
            End If
        End Sub
    End Class

End Namespace
