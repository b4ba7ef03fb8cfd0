Imports System.Data.OleDb
Imports System.Globalization

Namespace Global.Utilidades

    ''' <summary>
    ''' Traduce los textos de un formulario al idioma de la cultura actual con la tabla Traducciones.
    ''' </summary>
    Public Class Idiomas

        'Un texto sin traducción se queda como está
        Public Sub TraducirFormulario(ByVal conexion As OleDbConnection, ByVal c As Control)
            Dim rs As DataTableReader = New ConexionBD(conexion).ConsultaBD_DataTableReader("select Traduccion from Traducciones where Idioma=? and Texto=?", CultureInfo.CurrentUICulture.TwoLetterISOLanguageName, c.Text)
            If rs.Read Then c.Text = rs("Traduccion")
            For Each hijo As Control In c.Controls
                TraducirFormulario(conexion, hijo)
            Next
        End Sub
    End Class

End Namespace
