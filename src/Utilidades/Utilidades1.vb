Namespace Global.Utilidades

    ''' <summary>
    ''' Licencia del centro (Arbol = disco y procesador) y límite de elementos.
    ''' </summary>
    Public Class Utilidades1
        Private ReadOnly conBa As ConexionBD
        Private ReadOnly arbol As String

        Public Sub New(ByVal conBa As ConexionBD, ByVal disco As String, ByVal procesador As String, ByVal nombreBD As String, ByVal startupPath As String)
            Me.conBa = conBa
            Me.arbol = disco & procesador
        End Sub

        ''' <summary>
        ''' Tipo de licencia del centro. Sin licencia devuelve "2", que deja bloqueadas la
        ''' eliminación y la recuperación.
        ''' </summary>
        Public Function ObtenerTipoLic() As String
            Dim rs As DataTableReader = conBa.ConsultaBD_DataTableReader("select TipoLic from Licencias where Arbol=?", arbol)
            If rs.Read AndAlso Not IsDBNull(rs("TipoLic")) Then Return rs("TipoLic")
            Return "2"
        End Function

        ''' <summary>
        ''' True cuando las fechas de la licencia de ese tipo ya no incluyen el día de hoy.
        ''' </summary>
        Public Function ComprobarFechas(ByVal tipo As String) As Boolean
            Dim rs As DataTableReader = conBa.ConsultaBD_DataTableReader("select FechaInicio, FechaFin from Licencias where Arbol=? and TipoLic=?", arbol, tipo)
            If Not rs.Read OrElse IsDBNull(rs("FechaInicio")) OrElse IsDBNull(rs("FechaFin")) Then Return True
            Return Today < rs("FechaInicio") OrElse Today > rs("FechaFin")
        End Function

        ''' <summary>
        ''' True si cabe un elemento más en la tabla bajo el límite de la configuración general
        ''' (nulo o 0: sin límite).
        ''' </summary>
        Public Function ComprobarLimiteItems(ByVal tabla As String) As Boolean
            Dim varInicio As New VariablesIniciales
            Dim rs As DataTableReader = conBa.ConsultaBD_DataTableReader("select * from Configuracion")
            If Not rs.Read OrElse IsDBNull(rs(varInicio.Nombre_Campo_Config_limitenew)) OrElse rs(varInicio.Nombre_Campo_Config_limitenew) <= 0 Then Return True
            Dim limite As Long = rs(varInicio.Nombre_Campo_Config_limitenew)
            rs = conBa.ConsultaBD_DataTableReader("select count(*) as total from " & tabla)
            rs.Read()
            Return rs("total") < limite
        End Function
    End Class

End Namespace
