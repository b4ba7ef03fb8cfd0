Imports System.Data.OleDb

Namespace Global.Utilidades

    ''' <summary>
    ''' Consultas y escrituras sobre la conexión del centro. Los valores van siempre como parámetros.
    ''' </summary>
    Public Class ConexionBD
        Private ReadOnly conexion As OleDbConnection

        Public Sub New(ByVal conexion As OleDbConnection)
            Me.conexion = conexion
        End Sub

        ''' <summary>
        ''' Filas de la consulta; cada "?" del SQL toma, en orden, uno de los valores.
        ''' </summary>
        Public Function ConsultaBD_DataTableReader(ByVal sql As String, ByVal ParamArray valores() As Object) As DataTableReader
            Dim adaptador As New OleDbDataAdapter(sql, conexion)
            For Each valor In valores
                adaptador.SelectCommand.Parameters.AddWithValue("?", valor)
            Next
            Dim tabla As New DataTable
            adaptador.Fill(tabla)
            Return tabla.CreateDataReader()
        End Function

        ''' <summary>
        ''' Inserta la lista "campo=valor$campo=valor$" en la tabla y, si consultar, también en la
        ''' tabla de la migración.
        ''' </summary>
        Public Sub Insert_BD_Local(ByVal tabla As String, ByVal lista As String, ByVal tablaMigracion As String, ByVal consultar As Boolean, ByVal campoIdioma As String)
            Escribir(tabla, lista, Nothing)
            If consultar Then Escribir(tablaMigracion, lista, Nothing)
        End Sub

        ''' <summary>
        ''' Actualiza con la lista "campo=valor$" las filas que cumplen where y, si consultar, las
        ''' mismas en la tabla de la migración; cada "?" del where toma, en orden, uno de valoresWhere.
        ''' </summary>
        Public Sub Update_BD_Local(ByVal tabla As String, ByVal lista As String, ByVal tablaMigracion As String, ByVal consultar As Boolean, ByVal where As String, ByVal registrar As Boolean, ByVal accion As String, ByVal campoClave As String, ByVal campoIdioma As String, ByVal decimales As Long, ByVal ParamArray valoresWhere() As Object)
            Escribir(tabla, lista, where, valoresWhere)
            If consultar Then Escribir(tablaMigracion, lista, where, valoresWhere)
        End Sub

        'Sin where inserta; un valor vacío se guarda como NULL
        Private Sub Escribir(ByVal tabla As String, ByVal lista As String, ByVal where As String, ByVal ParamArray valoresWhere() As Object)
            Dim campos As New List(Of String)
            Dim valores As New List(Of Object)
            For Each par In lista.Split("$"c).Where(Function(p) p <> "")
                Dim igual As Integer = par.IndexOf("=")
                campos.Add(par.Substring(0, igual))
                valores.Add(If(igual = par.Length - 1, DBNull.Value, CObj(par.Substring(igual + 1))))
            Next
            Dim sql As String = "update " & tabla & " set " & String.Join(",", campos.Select(Function(c) c & "=?")) & " where " & where
            If where Is Nothing Then
                sql = "insert into " & tabla & " (" & String.Join(",", campos) & ") values (" & String.Join(",", campos.Select(Function(c) "?")) & ")"
            End If
            valores.AddRange(valoresWhere)
            Dim comando As New OleDbCommand(sql, conexion)
            valores.ForEach(Sub(v) comando.Parameters.AddWithValue("?", v))
            comando.ExecuteNonQuery()
        End Sub
    End Class

End Namespace
