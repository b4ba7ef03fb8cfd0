' Shows the currency and decimal count stored in Monetario for this centre, whose Arbol key is
' disco followed by procesador. On Aceptar it writes the chosen decimal count back to the same
' row.
Imports System.Data.OleDb

Namespace Global.ConfRegional

    ''' <summary>
    ''' Configuración regional del centro: muestra su fila de Monetario y guarda los decimales.
    ''' </summary>
    Public Class frm_Principal
        Inherits Form
        Friend ReadOnly lblMoneda As New Label With {.Dock = DockStyle.Top, .Height = 40}
        Friend ReadOnly numDecimales As New NumericUpDown With {.Dock = DockStyle.Top, .Maximum = 6}
        Friend WithEvents cmdAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Bottom, .Height = 40}
        Private ReadOnly conexion As OleDbConnection
        Private ReadOnly arbol As String

        Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal procesador As String, ByVal redimensionar As Utilidades.Redimensionar, ByVal idioma As String)
            Me.conexion = conexion
            arbol = disco & procesador
            Text = "Configuración regional"
            Size = New Size(360, 200)
            Controls.Add(numDecimales)
            Controls.Add(lblMoneda)
            Controls.Add(cmdAceptar)
            ' With no row for this Arbol, the label stays empty and the count stays at 0.
            Dim rs As DataTableReader = New Utilidades.ConexionBD(conexion).ConsultaBD_DataTableReader("select * from Monetario where Arbol=?", arbol)
            If rs.Read Then
                lblMoneda.Text = "Moneda: " & rs("Moneda") & "   Decimales:"
                ' The stored value must lie between 0 and 6, the control's range, or the
                ' assignment throws.
                numDecimales.Value = rs(Global.Secciones.FormIni.sqldecimales)
            End If
        End Sub

        Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
            ' The column comes from FormIni.sqldecimales, as in the read, so both touch the same
            ' field. With no matching row, nothing is saved.
            Dim comando As New OleDbCommand("update Monetario set " & Global.Secciones.FormIni.sqldecimales & "=? where Arbol=?", conexion)
            comando.Parameters.AddWithValue("?", CInt(numDecimales.Value))
            comando.Parameters.AddWithValue("?", arbol)
            comando.ExecuteNonQuery()
            Close()
        End Sub
    End Class

End Namespace
