Imports System.Data.OleDb

Namespace Global.Utilidades

    ''' <summary>
    ''' Esquemas de color de la tabla Colores; el esquema en uso de cada formulario del centro se
    ''' guarda en ColoresFormulario.
    ''' </summary>
    Public Class Colorear
        Private ReadOnly conexion As OleDbConnection
        Private ReadOnly conBa As ConexionBD
        Private ReadOnly arbol As String
        Private ReadOnly nombreFormulario As String
        Private esquema As DataRow

        Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal procesador As String, ByVal nombreFormulario As String)
            Me.conexion = conexion
            conBa = New ConexionBD(conexion)
            arbol = disco & procesador
            Me.nombreFormulario = nombreFormulario
            Dim rs As DataTableReader = conBa.ConsultaBD_DataTableReader("select Indice from ColoresFormulario where Arbol=? and Formulario=?", arbol, nombreFormulario)
            CargarEsquema(If(rs.Read, rs("Indice"), 0))
        End Sub

        Private Sub CargarEsquema(ByVal indice As Long)
            Dim tabla As New DataTable
            tabla.Load(conBa.ConsultaBD_DataTableReader("select * from Colores where Indice=?", indice))
            esquema = tabla.Rows(0)
        End Sub

        'Pinta los paneles con el fondo y las cajas de texto con su color; un panel con letras
        'oscuras se queda con su fondo claro para que se lean
        Public Sub ColorearFormulario(ByVal c As Control)
            Dim letrasOscuras As Boolean = c.Controls.OfType(Of Label).Any(Function(l) l.ForeColor.GetBrightness < 0.5)
            If TypeOf c Is Form OrElse (TypeOf c Is Panel AndAlso Not letrasOscuras) Then c.BackColor = Color.FromArgb(esquema("ColorFondo"))
            If TypeOf c Is TextBox Then c.BackColor = ObtenercolorTextBox()
            For Each hijo As Control In c.Controls
                ColorearFormulario(hijo)
            Next
        End Sub

        'Pasa al esquema siguiente, tras el último vuelve al primero, y lo guarda
        Public Sub AumentarIndicecol()
            Dim rs As DataTableReader = conBa.ConsultaBD_DataTableReader("select count(*) as total from Colores")
            rs.Read()
            Dim indice As Long = (esquema("Indice") + 1) Mod rs("total")
            Dim borrar As New OleDbCommand("delete from ColoresFormulario where Arbol=? and Formulario=?", conexion)
            borrar.Parameters.AddWithValue("?", arbol)
            borrar.Parameters.AddWithValue("?", nombreFormulario)
            borrar.ExecuteNonQuery()
            conBa.Insert_BD_Local("ColoresFormulario", "Arbol=" & arbol & "$Formulario=" & nombreFormulario & "$Indice=" & indice & "$", "", False, "")
            CargarEsquema(indice)
        End Sub

        Public Function ObtenerColor_MarcoBoton() As Color
            Return Color.FromArgb(esquema("ColorMarcoBoton"))
        End Function

        Public Function ObtenerColor_Foco() As Color
            Return Color.FromArgb(esquema("ColorFoco"))
        End Function

        Public Function ObtenercolorTextBox() As Color
            Return Color.FromArgb(esquema("ColorTextBox"))
        End Function

        'True salvo que Restricciones lo prohíba para ese formulario
        Public Function ObtenerRestriccionModificar(ByVal nombre As String) As Boolean
            Dim rs As DataTableReader = conBa.ConsultaBD_DataTableReader("select Modificar from Restricciones where Formulario=?", nombre)
            Return Not rs.Read OrElse rs("Modificar") <> 0
        End Function
    End Class

End Namespace
