' Stand-in for System.Data.OleDb and the Access (Jet) engine, which do not exist here: the members
' the program calls, doing the work over SQLite through Mono.Data.Sqlite. The file is taken from
' "Data Source=" (backslashes as path separators) and Access's val() is registered as a function.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection
        Public ReadOnly Property ConnectionString As String

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(FuncionVal))
        End Sub

        Public Sub New(ByVal cadena As String)
            ConnectionString = cadena
            Sqlite = New SqliteConnection("Data Source=" & DataSource)
        End Sub

        Public ReadOnly Property DataSource As String
            Get
                Dim partes As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
                Return CStr(partes("Data Source")).Replace("\", "/")
            End Get
        End Property

        Public ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Sqlite As SqliteCommand
        Public ReadOnly Parameters As OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal conexion As OleDbConnection)
            Sqlite = New SqliteCommand(sql, conexion.Sqlite)
            Parameters = New OleDbParameterCollection(Sqlite)
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Sqlite.ExecuteNonQuery()
        End Function
    End Class

    ''' <summary>
    ''' Parameters are positional ("?"), as in OleDb: the name is not used.
    ''' </summary>
    Public Class OleDbParameterCollection
        Private ReadOnly comando As SqliteCommand

        Friend Sub New(ByVal comando As SqliteCommand)
            Me.comando = comando
        End Sub

        Public Sub AddWithValue(ByVal nombre As String, ByVal valor As Object)
            comando.Parameters.Add(New SqliteParameter With {.Value = valor})
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public ReadOnly SelectCommand As OleDbCommand

        Public Sub New(ByVal sql As String, ByVal conexion As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, conexion)
        End Sub

        Public Function Fill(ByVal ds As DataSet, ByVal tabla As String) As Integer
            Return New SqliteDataAdapter(SelectCommand.Sqlite).Fill(ds, tabla)
        End Function

        Public Function Fill(ByVal tabla As DataTable) As Integer
            Return New SqliteDataAdapter(SelectCommand.Sqlite).Fill(tabla)
        End Function
    End Class

    ''' <summary>
    ''' Access's val(): the number at the start of a text, 0 when there is none.
    ''' </summary>
    <SqliteFunction(Name:="val", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FuncionVal
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsDBNull(args(0)), args(0), Conversion.Val(args(0).ToString))
        End Function
    End Class

End Namespace
