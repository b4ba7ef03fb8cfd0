''' <summary>
''' Arranque del programa y valores comunes que leen los formularios.
''' </summary>
Public Module FormIni
    'Valor que devuelven los diálogos cuando se sale sin elegir
    Public Const Salir As String = "Salir"
    Public Const ProviderSQL As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    'Campo de Monetario con los decimales de la moneda
    Public Const sqldecimales As String = "Decimales"

    ''' <summary>
    ''' Nombre del fichero de la base de datos, a continuación de la ruta de inicio.
    ''' </summary>
    Public Class cn
        Public Shared BDCn As String = "\Secciones.bd"
    End Class

    Public Sub Main()
        Application.Run(New frm_Principal())
    End Sub
End Module
