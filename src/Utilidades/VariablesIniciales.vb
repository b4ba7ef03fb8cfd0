Namespace Global.Utilidades

    ''' <summary>
    ''' Nombres de la tabla de secciones y de sus campos con los que se escribe el SQL.
    ''' </summary>
    Public Class VariablesIniciales
        Public ReadOnly TablaSeccionesObjetos As String = "SeccionesObjetos"
        Public ReadOnly Nombre_Campo_Config_codigoseccion As String = "codigo"
        Public ReadOnly Nombre_Campo_Config_codigo_o_descripcion As String = "codigo_o_descripcion"
        Public ReadOnly Nombre_Campo_Config_nombreSeccion As String = "Nombre"
        Public ReadOnly Nombre_Campo_Config_colorfondo As String = "colorfondo"
        Public ReadOnly Nombre_Campo_Config_posicion As String = "posicion"
        'El color del botón de la sección es el mismo campo que el color de fondo
        Public ReadOnly Campo_color As String = "colorfondo"

        'Campos de la fila general de Configuracion
        Public ReadOnly Nombre_Campo_Config_AnadirSeccion As String = "AnadirSeccion"
        Public ReadOnly Nombre_Campo_Config_EliminarSeccion As String = "EliminarSeccion"
        Public ReadOnly Nombre_Campo_Config_limitenew As String = "limitenew"
    End Class

End Namespace
