' Shows a fixed-size modal notice with a title, a centred message and an Aceptar button, and
' translates its texts when the language is not "es-ES". frmAvisoLimite and frmModCaducado only
' fill in the title and the message.
Imports System.Data.OleDb

Namespace Global.Avisos

    ''' <summary>
    ''' Aviso modal con un texto y el botón Aceptar; se traduce si el idioma no es "es-ES".
    ''' </summary>
    Public Class frmAviso
        Inherits Form
        Friend ReadOnly lblAviso As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        ''' <summary>
        ''' DialogResult OK makes the button close the form when it is shown with ShowDialog.
        ''' </summary>
        Friend WithEvents cmdAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Bottom, .Height = 40, .DialogResult = DialogResult.OK}

        Public Sub New(ByVal conexion As OleDbConnection, ByVal idioma As String, ByVal titulo As String, ByVal aviso As String)
            Text = titulo
            lblAviso.Text = aviso
            Size = New Size(420, 200)
            StartPosition = FormStartPosition.CenterScreen
            Controls.Add(lblAviso)
            Controls.Add(cmdAceptar)
            AcceptButton = cmdAceptar
            ' Only the exact text "es-ES" skips translation. Translation runs after the texts are
            ' set, so the title, the message and the button are all looked up.
            If idioma <> "es-ES" Then
                Dim traduccion As New Utilidades.Idiomas
                traduccion.TraducirFormulario(conexion, Me)
            End If
        End Sub
    End Class

    Public Class frmAvisoLimite
        Inherits frmAviso

        Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal procesador As String, ByVal redimensionar As Utilidades.Redimensionar, ByVal idioma As String, ByVal tabla As String)
            ' The table name is part of the message, so only a Traducciones entry for that whole
            ' sentence translates it.
            MyBase.New(conexion, idioma, "Límite", "Se ha alcanzado el límite de elementos de " & tabla & ".")
        End Sub
    End Class

    Public Class frmModCaducado
        Inherits frmAviso

        Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal procesador As String, ByVal redimensionar As Utilidades.Redimensionar, ByVal idioma As String)
            MyBase.New(conexion, idioma, "Licencia", "La licencia ha caducado.")
        End Sub
    End Class

End Namespace
