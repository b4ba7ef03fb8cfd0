' Shows, in a modal list, the sections of the SeccionesObjetos table whose SIGUE equals sigue. It
' returns the chosen one's codigo and Nombre joined by "$", or FormIni.Salir when none is
' accepted. Buscar loads the rows, shows the dialog and waits; Aceptar calls the overridable
' Elegida before building the result. Recuperar lists SIGUE = 0 instead, and its Elegida sets the
' chosen row back to SIGUE = 1.
Imports System.Data.OleDb

Namespace Global.Buscar

    ''' <summary>
    ''' Lista modal de las secciones vivas; devuelve "codigo$nombre" de la elegida, o
    ''' FormIni.Salir si se sale sin elegir.
    ''' </summary>
    Public Class Secciones
        Inherits Form
        Friend ReadOnly lista As New ListBox With {.Dock = DockStyle.Fill, .DisplayMember = "Nombre"}
        Friend WithEvents cmdAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Bottom, .Height = 40}
        Friend WithEvents cmdSalir As New Button With {.Text = "Salir", .Dock = DockStyle.Bottom, .Height = 40}
        Protected conexion As OleDbConnection
        Protected sigue As Integer = 1
        Private resultado As String

        Public Sub New()
            Text = "Buscar secciones"
            Size = New Size(400, 500)
            StartPosition = FormStartPosition.CenterScreen
            Controls.Add(lista)
            Controls.Add(cmdAceptar)
            Controls.Add(cmdSalir)
        End Sub

        Public Function Buscar(ByVal conexion As OleDbConnection) As String
            Dim varInicio As New Utilidades.VariablesIniciales
            Dim tabla As New DataTable
            Me.conexion = conexion
            ' This is reset on every call, so closing the dialog in any way other than Aceptar
            ' returns Salir.
            resultado = Global.Secciones.FormIni.Salir
            tabla.Load(New Utilidades.ConexionBD(conexion).ConsultaBD_DataTableReader("select codigo, Nombre from " & varInicio.TablaSeccionesObjetos & " where SIGUE=? order by Nombre", sigue))
            lista.DataSource = tabla
            ShowDialog()
            Return resultado
        End Function

        'Lo que se hace con la sección elegida antes de devolverla
        Protected Overridable Sub Elegida(ByVal codigo As String)
        End Sub

        Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
            ' With nothing selected the dialog stays open.
            If lista.SelectedItem Is Nothing Then Exit Sub
            Dim fila As DataRowView = lista.SelectedItem
            Elegida(fila("codigo"))
            ' For codigo 7 and Nombre Bebidas the result is "7$Bebidas".
            resultado = fila("codigo") & "$" & fila("Nombre")
            Close()
        End Sub

        Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
            Close()
        End Sub
    End Class

End Namespace

Namespace Global.Recuperar

    ''' <summary>
    ''' Lista modal de las secciones eliminadas (SIGUE=0); la elegida vuelve a estar viva.
    ''' </summary>
    Public Class Secciones
        Inherits Global.Buscar.Secciones

        Public Function Recuperar(ByVal conexion As OleDbConnection) As String
            Text = "Recuperar secciones"
            ' sigue must be 0 before Buscar runs, since the query reads it.
            sigue = 0
            Return Buscar(conexion)
        End Function

        Protected Overrides Sub Elegida(ByVal codigo As String)
            Dim varInicio As New Utilidades.VariablesIniciales
            ' This uses the connection that Buscar stored before showing the dialog, so Elegida
            ' works only when called from inside Buscar.
            Dim comando As New OleDbCommand("update " & varInicio.TablaSeccionesObjetos & " set SIGUE=1 where codigo=?", conexion)
            comando.Parameters.AddWithValue("?", codigo)
            comando.ExecuteNonQuery()
        End Sub
    End Class

End Namespace
