' Keeps the product sections of the database: it loads the Secciones table into dsObjetos, shows
' one touch button per row in panelSecciones, and shows the row at Pos_seccion_actual in the text
' boxes. Any edit, colour choice or position change calls ModoCambios, which shows the
' accept/cancel bar fm_boton and records the pending action in desdonde ("Insertar", "Modificar"
' or "Eliminar"). cmdAceptar dispatches on desdonde to guardar_datos or eliminardatos, which write
' through ConexionBD, reload the table and redisplay the row. NuevaModificacion is cleared while
' fields are filled by code, so loading a row is never taken for an edit. The constructor sets the
' connection, database name, controls and translation; Form_Load then creates conBa and util,
' which most other methods need, and the shared _Instance keeps a single open window.
Imports System.Data.OleDb
Imports System.IO
Imports Utilidades

Public Class frm_Principal


#Region "Declaracion de Variables"
    ''' <summary>
    ''' Created in Form_Load; answers the licence type and item-limit checks used by Nuevo,
    ''' Eliminar, Recuperar and the Shown handler.
    ''' </summary>
    Dim util As Utilidades.Utilidades1

    Dim existempresas As Boolean = False
    ''' <summary>
    ''' Both flags are True only when their configuration field holds -1, the value VB uses for
    ''' True.
    ''' </summary>
    Dim EliminarSeccion As Boolean = False
    Dim AnadirSeccion As Boolean = False

    ''' <summary>
    ''' Loaded from the Configuracion row for table 'Secciones'; LimiteItem comes from the general
    ''' configuration row and is 0 when that field is null.
    ''' </summary>
    Dim itemsPantalla As Boolean
    Dim Codigo_pantalla As String
    Dim LimiteItem As Integer = 0

    ''' <summary>
    ''' Wraps cn_oleDb and stays Nothing until Form_Load, so nothing that queries through it may run
    ''' from the constructor.
    ''' </summary>
    Dim conBa As Utilidades.ConexionBD
    ''' <summary>
    ''' Holds one table, "Secciones", which CargarDatosAdaptador resets and refills;
    ''' Pos_seccion_actual is a zero-based index into its rows.
    ''' </summary>
    Dim dsObjetos As New DataSet

    'Datos de las secciones
    Dim consultar_secciones As Boolean = False
    ''' <summary>
    ''' Set by CargarDatosMigracion and passed unchanged to Insert_BD_Local and Update_BD_Local
    ''' alongside the local table name.
    ''' </summary>
    Dim tabla_secciones As String = ""
    ''' <summary>
    ''' Decimal places of the centre's currency, read from Monetario for strArbol and passed to
    ''' Update_BD_Local.
    ''' </summary>
    Dim ddcc As Long = 0
    Dim campoIdiomaSecciones As String = ""

    ''' <summary>
    ''' True while the user may edit; starts from ObtenerRestriccionModificar and is forced on by
    ''' Nuevo.
    ''' </summary>
    Dim ModificarSeccion As Boolean = False
    ''' <summary>
    ''' False while code copies a row into the controls; the TextChanged handlers only call
    ''' ModoCambios while it is True.
    ''' </summary>
    Dim NuevaModificacion As Boolean = False
    ''' <summary>
    ''' Internal key (codigoseccion) of the shown row, or the next free key while inserting;
    ''' obtener_Codigo_por_Nombre excludes this key when it looks for a clash.
    ''' </summary>
    Dim codigo_id_secciones As Long
    ''' <summary>
    ''' Pending action for cmdAceptar; MostrarSeccion resets it to "".
    ''' </summary>
    Dim desdonde As String
    ''' <summary>
    ''' Name as loaded from the database, not as typed; the update adds it to the WHERE clause when
    ''' consultar_secciones is True.
    ''' </summary>
    Dim campoNombreSeccion As String = ""
    Dim accion_sql_secciones As String = "0" '0-No modificado 1-Insert 2-Update
    ''' <summary>
    ''' Zero-based row index into dsObjetos; callers clamp it before MostrarSeccion reads the row.
    ''' </summary>
    Dim Pos_seccion_actual As Long = 0

    'Devuelve el color del panel de presentacion para asignarselo a los Objetos del panelSecciones de tipo ObjetoPanel 
    Dim colorcabeceraPanel As Color

    Friend WithEvents objpanel_Seccion As PanelTactil.ObjetoPanel 'Panel con los botones de seccion
    Dim defaultBindingSource As New BindingSource

    ''' <summary>
    ''' Main connection: supplied by the caller, or built and opened by AbrirBD in the parameterless
    ''' constructor.
    ''' </summary>
    Dim cn_oleDb As OleDbConnection
    Dim pConnectionInformes As OleDbConnection 'nueva conexión con la bd en formato informes

    Dim redimensionar As Utilidades.Redimensionar

    Dim estilo_formulario As Utilidades.Colorear

    Dim varInicio As New Utilidades.VariablesIniciales
    Dim disco As String
    Dim procesador As String
    ''' <summary>
    ''' Size the controls were last scaled to; the resize handlers scale from these values to the
    ''' new size.
    ''' </summary>
    Dim OldAncho As Double
    Dim OldAlto As Double

    ''' <summary>
    ''' Culture name; anything other than "es-ES" makes IniciarControl translate the form.
    ''' </summary>
    Dim Cadena2 As String
    ''' <summary>
    ''' Identifies the centre; used to pick its row in Monetario.
    ''' </summary>
    Dim strArbol As String
    ''' <summary>
    ''' Upper-case database name from obtenerNombreBD; "PILOTO" in it hides Frame4, and
    ''' "HOSTAL_EJEMPLO" changes the help call.
    ''' </summary>
    Dim parentIni As String

    Dim idioma As Utilidades.Idiomas

#End Region

    ''' <summary>
    ''' The fields are assigned before lanzarPrincipal because it builds the controls and uses
    ''' cn_oleDb and redimensionar to colour and scale them.
    ''' </summary>
    Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idiomaTrad As String)
        MyBase.New()

        cn_oleDb = conexion
        Me.disco = disco
        Me.procesador = proc
        Me.redimensionar = tamaño
        Me.Cadena2 = idiomaTrad
        'Identificador del centro
        Me.strArbol = Me.disco & Me.procesador

        ' Only creates the reporting connection object; it is not opened here.
        AbroConexionInformes()

        Me.parentIni = obtenerNombreBD()

        lanzarPrincipal()

        IniciarControl()
    End Sub

    ''' <summary>
    ''' Works without a caller: derives the centre from the General table, opens its own connection
    ''' and builds its own Redimensionar.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Both values come from the same Arbol field, so strArbol is that value written twice.
        ObtenerDisco_Procesador(disco, procesador)
        Me.strArbol = Me.disco & Me.procesador

        AbroConexionInformes()

        ' Must precede obtenerNombreBD and the Redimensionar constructor, which both read
        ' cn_oleDb.
        AbrirBD()
        Me.parentIni = obtenerNombreBD()

        Me.redimensionar = New Utilidades.Redimensionar(cn_oleDb, Me.disco, Me.procesador)

        lanzarPrincipal()

        IniciarControl()
    End Sub

    ''' <summary>
    ''' Obtiene la tabla de secciones de la migración, si la hay.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CargarDatosMigracion()
        ' Reset first, so that no Migracion row, a null or empty TipoMigracion, or any value other
        ' than "SQL" or "WEB" leaves the screen working only on the local table.
        tabla_secciones = ""
        consultar_secciones = False
        Dim rsAux As DataTableReader = conBa.ConsultaBD_DataTableReader("Select * From Migracion")
        If rsAux.Read Then
            If IsDBNull(rsAux("TipoMigracion")) Then
                consultar_secciones = False
                tabla_secciones = ""
            Else
                If rsAux("TipoMigracion") = "" Then
                    consultar_secciones = False
                    tabla_secciones = ""
                End If
                If rsAux("TipoMigracion") = "SQL" Then
                    consultar_secciones = True
                    tabla_secciones = rsAux("TablaSecciones")
                End If
                If rsAux("TipoMigracion") = "WEB" Then
                    consultar_secciones = True
                    tabla_secciones = rsAux("TablaSecciones")
                End If
            End If
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Salir.Click
        ' Clearing the shared instance lets the next Instance call build a fresh form.
        _Instance = Nothing
        Me.Close()
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Created here rather than in the constructor; PantallaInicial and everything after it
        ' depend on both objects.
        conBa = New Utilidades.ConexionBD(cn_oleDb)
        util = New Utilidades.Utilidades1(conBa, disco, procesador, parentIni, Application.StartupPath)

        PantallaInicial()
    End Sub


    Sub PantallaInicial()

        ' The frame colour must be known before CargarDatosAdaptador builds the buttons, and the
        ' table must be loaded before MostrarSeccion reads a row from it.
        colorcabeceraPanel = estilo_formulario.ObtenerColor_MarcoBoton

        CargarDatosMigracion()

        CargarDatosIniciales()

        CargarDatosAdaptador()

        MostrarSeccion()

        'Las empresas piloto no muestran el marco de zoom e idiomas
        If parentIni.Contains("PILOTO") Then
            Frame4.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Devuelve valores configurables para el formulario frm_Principal
    ''' </summary>
    ''' <remarks></remarks>
    Sub CargarDatosIniciales()

        Dim rsAux As DataTableReader
        'Cargar datos
        rsAux = conBa.ConsultaBD_DataTableReader("select * from configuracion ")

        If rsAux.Read Then
            AnadirSeccion = IIf(rsAux(varInicio.Nombre_Campo_Config_AnadirSeccion) = -1, True, False)
            EliminarSeccion = IIf(rsAux(varInicio.Nombre_Campo_Config_EliminarSeccion) = -1, True, False)
            LimiteItem = IIf(IsDBNull(rsAux(varInicio.Nombre_Campo_Config_limitenew)), 0, rsAux(varInicio.Nombre_Campo_Config_limitenew))
        End If
        'Cargar datos
        rsAux = conBa.ConsultaBD_DataTableReader("Select * From Configuracion Where Tabla='Secciones'")
        If rsAux.Read Then
            'Configuración de las secciones.
            itemsPantalla = rsAux.Item("ItemsPantalla")

            'con esto podremos modificar la pantalla correspondiente
            Codigo_pantalla = IIf(IsDBNull(rsAux("Codigo_pantalla")), "Secciones", rsAux("Codigo_pantalla"))
        End If
        'Decimales de la moneda del centro
        rsAux = conBa.ConsultaBD_DataTableReader("Select * From Monetario Where Arbol='" & strArbol & "'")
        If rsAux.Read Then
            ddcc = rsAux.Item(sqldecimales)
        End If

    End Sub

    ''' <summary>
    ''' Poner el puntero de la seccion row en la posición Pos_seccion_actual y
    ''' mostrarlo en los textbox
    ''' </summary>
    ''' <remarks></remarks>
    Sub MostrarSeccion()

        ' Blocks the TextChanged handlers of txtcodigo, txtnombre and lblPos while the row is
        ' copied in; it is set back to True at the end.
        NuevaModificacion = False

        ' On an empty table the controls keep whatever they showed before; otherwise
        ' Pos_seccion_actual must lie between 0 and Count-1.
        If dsObjetos.Tables("Secciones").Rows.Count > 0 Then
            Dim dr As DataRow = dsObjetos.Tables("Secciones").Rows(Pos_seccion_actual)
            codigo_id_secciones = dr(varInicio.Nombre_Campo_Config_codigoseccion)
            txtcodigo.Text = IIf(IsDBNull(dr(varInicio.Nombre_Campo_Config_codigo_o_descripcion)), "", dr(varInicio.Nombre_Campo_Config_codigo_o_descripcion))
            txtnombre.Text = IIf(IsDBNull(dr(varInicio.Nombre_Campo_Config_nombreSeccion)), "", dr(varInicio.Nombre_Campo_Config_nombreSeccion))
            campoNombreSeccion = IIf(IsDBNull(dr(varInicio.Nombre_Campo_Config_nombreSeccion)), "", dr(varInicio.Nombre_Campo_Config_nombreSeccion))
            lblPos.Text = IIf(IsDBNull(dr(varInicio.Nombre_Campo_Config_posicion)), "", dr(varInicio.Nombre_Campo_Config_posicion))

            'Mostramos el color de fondo
            cmdColor.Tag = ""
            cmdColor.BackColor = Color.Transparent
            If IsDBNull(dr(varInicio.Nombre_Campo_Config_colorfondo)) = False Then
                If dr(varInicio.Nombre_Campo_Config_colorfondo).ToString.Length > 5 Then
                    If dr(varInicio.Nombre_Campo_Config_colorfondo).ToString.Substring(0, 1) = "-" Then
                        cmdColor.BackColor = Color.FromArgb(dr(varInicio.Nombre_Campo_Config_colorfondo).ToString)
                    Else
                        cmdColor.BackColor = ColorTranslator.FromOle(dr(varInicio.Nombre_Campo_Config_colorfondo).ToString)
                    End If
                    cmdColor.Tag = dr(varInicio.Nombre_Campo_Config_colorfondo)
                End If
            End If
            dr = Nothing
        End If

        NuevaModificacion = True

        ' Cleared so the next edit of a displayed row is taken as "Modificar".
        desdonde = ""
    End Sub

    Private Sub lblPos_TextChanged(sender As Object, e As EventArgs) Handles lblPos.TextChanged
        ' Moving the position with the arrows counts as an edit, just as typing does.
        If NuevaModificacion Then
            If ModificarSeccion Then
                ModoCambios()
            End If
        End If

    End Sub

    Private Sub bt_botonSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_botonSig.Click
        ' Val of an empty label is 0, so after Nuevo clears lblPos the first click gives position
        ' 1.
        lblPos.Text = Val(lblPos.Text) + 1
        bt_botonAnt.Visible = True
    End Sub

    Private Sub bt_botonAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_botonAnt.Click
        lblPos.Text = Val(lblPos.Text) - 1
        ' Stepping from 1 to 0 hides the back arrow; the forward arrow shows it again and has no
        ' upper bound.
        If Val(lblPos.Text) < 1 Then
            bt_botonAnt.Visible = False
        End If
    End Sub

    Private Sub btnayuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Ayuda.Click
        Dim webText As String = ""

        If parentIni = "HOSTAL_EJEMPLO" Then
            webText = "seccion.Click(lblPos)"
        End If

        ' The help page name is the title with "Frm_" removed, lower-cased, plus ".asp": a title
        ' of "Frm_Secciones" gives "secciones.asp". Replace is case-sensitive here, so a title
        ' starting with "frm_" keeps that prefix.
        redimensionar.AbrirAyuda(webText, Application.StartupPath & "\" & LCase(Replace(lblTitulo.Text, "Frm_", "")) & ".asp")
    End Sub

    Private Sub cmdLocalizacionRegional_Click(sender As Object, e As EventArgs) Handles Bandera.Click
        Dim frm As ConfRegional.frm_Principal
        frm = New ConfRegional.frm_Principal(cn_oleDb, disco, procesador, Me.redimensionar, Cadena2)
        frm.Show()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Pos_seccion_actual = Pos_seccion_actual + 1
        ' Clamps at the last row: with three rows, stepping past index 2 stays on 2. On an empty
        ' table the index becomes -1, and MostrarSeccion then reads nothing.
        If (Pos_seccion_actual < dsObjetos.Tables("Secciones").Rows.Count) = False Then
            Pos_seccion_actual = dsObjetos.Tables("Secciones").Rows.Count - 1
        End If
        MostrarSeccion()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        ' Gives -1 on an empty table; MostrarSeccion's row count check keeps that from being read.
        Pos_seccion_actual = dsObjetos.Tables("Secciones").Rows.Count - 1
        MostrarSeccion()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Pos_seccion_actual = Pos_seccion_actual - 1
        If (Pos_seccion_actual > 0) = False Then
            Pos_seccion_actual = 0
        End If
        MostrarSeccion()
    End Sub

    Private Sub cmdprimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Pos_seccion_actual = 0
        MostrarSeccion()
    End Sub

    Private Sub btnuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        ' The item limit decides whether a new section may be created; when it is reached, the
        ' limit notice is shown instead.
        If util.ComprobarLimiteItems("Secciones") = True Then
            ' Forced on so that typing into the cleared fields raises the accept bar through
            ' ModoCambios.
            ModificarSeccion = True
            lblMensajeEliminar.Visible = False
            EstadoAdd()
            CargarCodigoPorNombre()
            txtnombre.Focus()
            ' Must come after EstadoAdd and CargarCodigoPorNombre: clearing and filling the fields
            ' fires TextChanged, which through ModoCambios sets desdonde to "Modificar" while it
            ' is empty.
            desdonde = "Insertar"
        Else
            Dim f As Avisos.frmAvisoLimite = New Avisos.frmAvisoLimite(cn_oleDb, disco, procesador, redimensionar, Cadena2, "Secciones")
            f.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Fills two numbers for a new row: the internal key as max(codigo)+1, and the visible code as
    ''' the largest numeric codigo_o_descripcion plus 1, which is then moved up until no other row
    ''' uses it.
    ''' </summary>
    Private Sub CargarCodigoPorNombre()
        Dim sql As String = "select max(codigo) as codigo from Secciones"
        Dim dtr As DataTableReader = conBa.ConsultaBD_DataTableReader(sql)
        Dim CodigoNuevo As Long

        If dtr.Read Then
            ' An empty table gives a null maximum, so the first key is 0+1 = 1.
            codigo_id_secciones = Long.Parse(CStr(IIf(IsDBNull(dtr.Item("codigo")), 0, dtr.Item("codigo")))) + 1
        Else
            codigo_id_secciones = 0
        End If

        sql = "select max(val(codigo_o_descripcion)) as Nombre from Secciones"
        ' Access takes val() while a SQL Server style connection string, one naming "initial
        ' catalog" or "database", needs CAST to get a numeric maximum.
        If LCase(cn_oleDb.ConnectionString).Contains("initial catalog") Or LCase(cn_oleDb.ConnectionString).Contains("database") Then
            sql = "select max(cast(codigo_o_descripcion as int)) as Nombre from Secciones"
        End If

        dtr = conBa.ConsultaBD_DataTableReader(sql)
        If dtr.Read Then
            ' A null or non-numeric maximum starts the codes at "1".
            If IsNumeric(dtr.Item("Nombre")) = False Then
                txtcodigo.Text = "1"
            Else
                txtcodigo.Text = dtr.Item("Nombre") + 1
            End If
        Else
            txtcodigo.Text = "1"
        End If

        If txtcodigo.Text = "" Then
            txtcodigo.Text = "1"
        End If

        CodigoNuevo = obtener_Codigo_por_Nombre(txtcodigo.Text)

        ' When the proposed code belongs to another row, the search restarts from that row's
        ' internal key and counts up one at a time until obtener_Codigo_por_Nombre finds no clash.
        If CodigoNuevo > 0 Then

            txtcodigo.Text = CodigoNuevo

            If obtener_Codigo_por_Nombre(txtcodigo.Text) > 0 Then
                Dim CodigoActualizado As Long = CodigoNuevo + 1
                txtcodigo.Text = CodigoActualizado

                While obtener_Codigo_por_Nombre(txtcodigo.Text) > 0
                    CodigoActualizado = CodigoActualizado + 1
                    txtcodigo.Text = CodigoActualizado
                End While

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the internal key of another row whose visible code equals Codigo, or 0 when none
    ''' does; the current row is excluded so that saving an edit does not clash with itself. Single
    ''' quotes are doubled before the text goes into the SQL.
    ''' </summary>
    Private Function obtener_Codigo_por_Nombre(Codigo As String) As Long
        Dim codigoEncontrado As Long
        Dim cadenaSQL As String = "select " + varInicio.Nombre_Campo_Config_codigoseccion + " from " & varInicio.TablaSeccionesObjetos & " where " & varInicio.Nombre_Campo_Config_codigo_o_descripcion & "='" & Replace(Codigo, "'", "''") & "' and " & varInicio.Nombre_Campo_Config_codigoseccion & "<>" & CStr(codigo_id_secciones) & " "
        Dim dtrSeccion As DataTableReader = conBa.ConsultaBD_DataTableReader(cadenaSQL)
        codigoEncontrado = 0
        If dtrSeccion.Read Then
            codigoEncontrado = dtrSeccion.Item(varInicio.Nombre_Campo_Config_codigoseccion)
        End If
        dtrSeccion.Close()

        Return codigoEncontrado
    End Function

    ''' <summary>
    ''' The empty Tag makes guardar_datos store no colour for a new section unless one is chosen.
    ''' </summary>
    Private Sub EstadoAdd()
        txtnombre.Text = ""
        txtcodigo.Text = ""
        lblPos.Text = ""
        cmdColor.Tag = ""
        cmdColor.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Shared by both text boxes; the focus and normal colours come from the form's colour scheme.
    ''' </summary>
    Private Sub txtCodigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnombre.GotFocus, txtcodigo.GotFocus
        sender.BackColor = estilo_formulario.ObtenerColor_Foco
    End Sub
    Private Sub txtCodigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnombre.LostFocus, txtcodigo.LostFocus
        sender.BackColor = estilo_formulario.ObtenercolorTextBox
    End Sub

    Private Sub txtnombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnombre.TextChanged, txtcodigo.TextChanged
        If NuevaModificacion Then 'No estamos cargando datos ¿se ha modificado?
            If ModificarSeccion Then
                ModoCambios()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Moves the accept/cancel bar to a fixed spot and gives it fr_botones' size. It only sets
    ''' desdonde when it is empty, so a pending "Insertar" or "Eliminar" survives later edits.
    ''' </summary>
    Public Sub ModoCambios()

        fm_boton.Top = 764
        fm_boton.Left = 0
        fm_boton.Size = fr_botones.Size


        fm_boton.Visible = True


        If desdonde = "" Then desdonde = "Modificar"

    End Sub

    Private Sub btncancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' Redisplaying the current row discards anything typed; ModificarSeccion goes back to the
        ' restriction because Nuevo may have forced it on.
        EstadosRecuperar()
        ModificarSeccion = estilo_formulario.ObtenerRestriccionModificar(Me.Name)
    End Sub

    Private Sub EstadosRecuperar()

        fm_boton.Visible = False

        MostrarSeccion()

    End Sub

    Private Sub btnAceptar_botones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click

        Dim Codigo As Long
        ' Non-zero means another row already carries the typed visible code; the delete path
        ' ignores this value.
        Codigo = obtener_Codigo_por_Nombre(txtcodigo.Text)

        Select Case desdonde
            Case "Insertar"
                If Codigo = 0 Then
                    If guardar_datos() Then
                        EstadosRecuperar()
                        ModificarSeccion = estilo_formulario.ObtenerRestriccionModificar(Me.Name)
                    End If
                Else
                    MsgBox("El CÓDIGO ya existe para: " & obtenernomSeccionXCodigo(Str(Codigo)), vbInformation, "Actualizar")
                End If


            Case "Modificar"

                If Codigo = 0 Then
                    If guardar_datos() Then
                        EstadosRecuperar()
                    End If
                Else
                    MsgBox("El CÓDIGO ya existe para: " & obtenernomSeccionXCodigo(Str(Codigo)), vbInformation, "Actualizar")
                End If


            Case "Eliminar"

                ' Deletion needs no code check; EstadosRecuperar afterwards hides the bar and
                ' shows the current position again.
                eliminardatos()
                EstadosRecuperar()


        End Select
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Dim Tipolic As String
        Tipolic = util.ObtenerTipoLic()
        ' Licence type "2" blocks deletion and only shows the expiry notice.
        If Tipolic = "2" Then
            Dim f As Avisos.frmModCaducado = New Avisos.frmModCaducado(cn_oleDb, disco, procesador, redimensionar, Cadena2)
            f.ShowDialog()
        Else
            ' ModoCambios runs first and may set "Modificar"; the next line then replaces it.
            ModoCambios()
            desdonde = "Eliminar"
            lblMensajeEliminar.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Guarda la sección en curso, insertándola o modificándola según desdonde.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function guardar_datos() As Boolean
        Dim strSQL As String = ""
        Dim resultado As Boolean = False

        If ValidarDatos() Then
            ' Builds a "field=value$" list for ConexionBD to parse; values are the raw control
            ' texts, and the colour is the stored text kept in cmdColor.Tag.
            strSQL = strSQL & varInicio.Nombre_Campo_Config_codigoseccion & "=" & CStr(codigo_id_secciones) & "$"
            strSQL = strSQL & varInicio.Nombre_Campo_Config_codigo_o_descripcion & "=" & txtcodigo.Text & "$"
            strSQL = strSQL & varInicio.Nombre_Campo_Config_nombreSeccion & "=" & txtnombre.Text & "$"
            strSQL = strSQL & varInicio.Nombre_Campo_Config_colorfondo & "=" & cmdColor.Tag & "$"
            strSQL = strSQL & varInicio.Nombre_Campo_Config_posicion & "=" & lblPos.Text & "$"

            If desdonde = "Insertar" Then
                ' New rows are written with SIGUE=1, and eliminardatos sets SIGUE=0, so a delete
                ' only flags the row.
                strSQL += "SIGUE=1$"
                conBa.Insert_BD_Local(varInicio.TablaSeccionesObjetos, strSQL, tabla_secciones, consultar_secciones, "")
            ElseIf desdonde = "Modificar" Then
                ' The row is located by internal key, plus the name as it was loaded when
                ' consultar_secciones is set, so a renamed section still matches its old name.
                conBa.Update_BD_Local(varInicio.TablaSeccionesObjetos, strSQL, tabla_secciones, consultar_secciones, varInicio.Nombre_Campo_Config_codigoseccion & "=" & CStr(codigo_id_secciones) & IIf(consultar_secciones, " and Nombre=?", ""), True, "2", "codigo", "", ddcc, If(consultar_secciones, {campoNombreSeccion}, New Object() {}))
            End If

            ' Reloads the buttons, points Pos_seccion_actual at the saved key and shows it; this
            ' also runs, and True is returned, when desdonde was neither value and nothing was
            ' written.
            CargarDatosAdaptador()
            BuscarEnTabla(CStr(codigo_id_secciones))
            MostrarSeccion()
            resultado = True
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' En el datatable de secciones
    ''' busca el código pasado como parámetro y deja en Pos_seccion_actual su posición.
    ''' </summary>
    ''' <param name="codigo"></param>
    ''' <remarks></remarks>
    Public Function BuscarEnTabla(codigo As String) As Boolean
        ' Pos_seccion_actual is the real output; callers ignore the Boolean. An empty code or an
        ' empty table leaves position 0. Otherwise a row with that internal key must exist in the
        ' loaded table, as the first Select match is taken.
        Dim encontrado As Boolean = False
        Pos_seccion_actual = 0
        If codigo = String.Empty Then
            Return True
        ElseIf dsObjetos.Tables("Secciones").Rows.Count = 0 Then
            Return True
        Else
            Pos_seccion_actual = dsObjetos.Tables("Secciones").Rows.IndexOf(dsObjetos.Tables("Secciones").Select(varInicio.Nombre_Campo_Config_codigoseccion & "=" & codigo)(0))
            Return encontrado
        End If
    End Function

    Private Sub eliminardatos()

        ' Flags the row with SIGUE=0 instead of removing it; Update_BD_Local receives "3" as its
        ' action, where guardar_datos passes "2".
        Dim strsql As String = "SIGUE=0$"
        conBa.Update_BD_Local(varInicio.TablaSeccionesObjetos, strsql, tabla_secciones, consultar_secciones, varInicio.Nombre_Campo_Config_codigoseccion & "=" & CStr(codigo_id_secciones), True, "3", "", "", ddcc)

        'Recarga la lista para quitar el seleccionado
        CargarDatosAdaptador()

        MostrarSeccion()

    End Sub

    Private Sub btnBusSecciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Dim NombreSeccion As String
        Dim busqueda As New Buscar.Secciones()
        NombreSeccion = busqueda.Buscar(cn_oleDb)

        ' Buscar.Secciones returns "key$name" or FormIni.Salir when the search is left without a
        ' choice.
        If NombreSeccion <> FormIni.Salir Then
            Dim IdSeccion As String = Split(NombreSeccion, "$")(0)
            BuscarEnTabla(IdSeccion)
            MostrarSeccion()
        End If

    End Sub

    ''' <summary>
    ''' Reset drops both the tables and their schema before the refill. Rows are ordered by
    ''' posicion, a null posicion becomes 0, and each row gets a fresh ObjetoPanel wired to
    ''' ClickSeccionMostrarArticulos, so the panel mirrors the table in the same order.
    ''' </summary>
    Private Sub CargarDatosAdaptador()
        Dim i As Integer = 0
        Dim arrayList As New List(Of Object)

        Dim strsql As String = " Select * From Secciones  order by posicion"
        Dim dataAdapter = New OleDb.OleDbDataAdapter(strsql, cn_oleDb)

        'rellenar el data set con los datos de la base de datos
        dsObjetos.Reset()
        dataAdapter.Fill(dsObjetos, "Secciones")


        For Each row As DataRow In dsObjetos.Tables("Secciones").Rows
            Dim seccion As New Seccion(row.Item(varInicio.Nombre_Campo_Config_codigoseccion).ToString, row.Item(varInicio.Nombre_Campo_Config_nombreSeccion).ToString, row.Item(varInicio.Campo_color).ToString, row.Item(varInicio.Nombre_Campo_Config_codigo_o_descripcion).ToString, row.Item(varInicio.Nombre_Campo_Config_colorfondo).ToString, CInt(IIf(IsDBNull(row.Item(varInicio.Nombre_Campo_Config_posicion)) = True, 0, row.Item(varInicio.Nombre_Campo_Config_posicion).ToString)))

            objpanel_Seccion = CrearObjetoPanel(seccion, i, 12)
            objpanel_Seccion.ColorMarcoBoton = colorcabeceraPanel

            AddHandler objpanel_Seccion.ClickBoton, AddressOf ClickSeccionMostrarArticulos 'Hace referencia al proceso que se va a realizar en el click del botón

            arrayList.Add(objpanel_Seccion)
            i += 1
        Next

        Me.panelSecciones.MostrarLista(arrayList)
    End Sub

    'Crea un objeto ObjetoPanel con el formato de los botones seccion.
    Public Function CrearObjetoPanel(ByVal valor As Object, ByVal i As Integer, ByVal tamLetra As Integer) As PanelTactil.ObjetoPanel
        ' valor must be a Seccion and tamLetra is the Arial point size. The button takes the
        ' section's name as label text and the Seccion itself as Valor, which the click handler
        ' reads back.
        Dim elSeccion As PanelTactil.ObjetoPanel
        Dim unaSeccion As Seccion = CType(valor, Seccion)

        'Construcción del ObjetoPanel
        elSeccion = New PanelTactil.ObjetoPanel()
        elSeccion.VisibleLabel = True
        elSeccion.AlineacionTextoLabel = ContentAlignment.MiddleCenter

        elSeccion.ColorLetraLabel = lblTitulo.ForeColor
        elSeccion.ModoTamañoImagenPictureBox = PictureBoxSizeMode.StretchImage
        elSeccion.FuenteTextoBoton = New Font("Arial", tamLetra, FontStyle.Regular)

        ' Colour strings longer than five characters are converted to an integer ARGB with alpha
        ' forced to 255; shorter ones give a transparent button.
        If unaSeccion.color.Length > 5 Then 'Para que cargue los colores originales en vez de en formato OLE RGB
            elSeccion.ColorBoton = Color.FromArgb(255, Color.FromArgb(unaSeccion.color))
        Else
            elSeccion.ColorBoton = Color.Transparent
        End If

        elSeccion.TextoLabel = unaSeccion.nombre
        elSeccion.TextoBoton = ""
        elSeccion.MostrarImagen = False
        elSeccion.Anchor = AnchorStyles.None
        elSeccion.Valor = unaSeccion
        Return elSeccion
    End Function

    'Evento al pulsar sobre un boton seccion
    Private Sub ClickSeccionMostrarArticulos(ByVal sender As Object, ByVal o As Object)
        Dim elObjetoPanel As PanelTactil.ObjetoPanel = CType(o, PanelTactil.ObjetoPanel)

        ' Empty cells of the touch panel carry no Seccion.
        If elObjetoPanel.Valor Is Nothing Then 'Clickar sobre  una seccion vacía
            Exit Sub
        End If

        Dim unaSeccion As Seccion = CType(elObjetoPanel.Valor, Seccion)

        '============================= BUSCAR SECCION ===================================
        BuscarEnTabla(unaSeccion.codigo)
        MostrarSeccion()
        '============================= FIN BUSCAR SECCION ===============================

    End Sub


    Private Sub cmdRecuperar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecuperar.Click
        Dim Tipolic As String
        Tipolic = util.ObtenerTipoLic()
        ' Recovery is blocked for licence type "2", as deletion is.
        If Tipolic = "2" Then
            Dim f As Avisos.frmModCaducado = New Avisos.frmModCaducado(cn_oleDb, disco, procesador, redimensionar, Cadena2)
            f.ShowDialog()
            Exit Sub
        End If

        Dim NombreSeccion As String
        Dim recuperacion As New Recuperar.Secciones()

        NombreSeccion = recuperacion.Recuperar(cn_oleDb)

        If NombreSeccion <> FormIni.Salir Then
            ' Reload before BuscarEnTabla so the recovered row is present in dsObjetos when its
            ' key is searched.
            CargarDatosAdaptador()
            Dim CodigoSeccion As String = Split(NombreSeccion, "$")(0)

            BuscarEnTabla(CodigoSeccion)
            MostrarSeccion()
        End If
    End Sub

    ''' <summary>
    ''' Looks up by internal key, not by visible code; returns "" when no row matches. codigo goes
    ''' into the SQL unquoted, so it must be numeric.
    ''' </summary>
    Public Function obtenernomSeccionXCodigo(codigo As String) As String
        Dim nombre As String = ""
        Dim dtr As DataTableReader = conBa.ConsultaBD_DataTableReader("select * from " & varInicio.TablaSeccionesObjetos & " where " & varInicio.Nombre_Campo_Config_codigoseccion & "=" + codigo)
        If dtr.Read Then
            nombre = dtr(varInicio.Nombre_Campo_Config_nombreSeccion)
        End If
        Return nombre
    End Function

    ''' <summary>
    ''' Only the name is required here; uniqueness of the visible code is checked by cmdAceptar
    ''' beforehand.
    ''' </summary>
    Private Function ValidarDatos() As Boolean
        If txtnombre.Text.Length > 0 Then
            Return True
        Else
            MsgBox("Debe indicar el nombre de la sección", vbExclamation, "Guardar")
            txtnombre.Focus()
            Return False
        End If
    End Function

    'manejador de eventos del color de la seccion
    Private Sub btnseccion_color_Click(sender As Object, e As EventArgs) Handles cmdColor.Click
        btn_color_Click()
    End Sub

    Private Sub btn_color_Click()
        Dim CD1 As New ColorDialog
        Dim cad_col As String
        If CD1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' ToArgb gives the integer stored in the database. Only strings longer than five
            ' characters are kept, the same threshold MostrarSeccion and CrearObjetoPanel use when
            ' reading a stored colour.
            cad_col = CD1.Color.ToArgb 'guarda el color en la BD en formato entero
            If cad_col.Length > 5 Then
                cmdColor.Tag = cad_col
                cmdColor.BackColor = CD1.Color
                If NuevaModificacion Then 'No estamos cargando datos ¿se ha modificado?
                    If ModificarSeccion Then
                        ModoCambios()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on Shown rather than Load because util only exists after Form_Load; an expired licence
    ''' shows the notice and closes the form.
    ''' </summary>
    Private Sub Form_Load2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If comprobarCaducado() = True Then
            Dim f As Avisos.frmModCaducado = New Avisos.frmModCaducado(cn_oleDb, disco, procesador, redimensionar, Cadena2)
            f.ShowDialog()
            _Instance = Nothing
            Me.Close()
        End If

    End Sub

    Private Function comprobarCaducado() As Boolean
        Dim Tipolic As String
        Tipolic = util.ObtenerTipoLic()
        Dim Caducado As Boolean = False

        ' Only licence type 3 is checked against dates; every other type counts as not expired.
        If Tipolic = 3 Then
            Caducado = util.ComprobarFechas(Tipolic)
        End If

        Return Caducado
    End Function

    Private Sub frmPrincipal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the shared instance whatever way the form closes.
        _Instance = Nothing
    End Sub

    'Mostrar el Nombre del proyecto en el formulario
    Private Sub ImagenTitulo_Click(sender As Object, e As EventArgs) Handles ImagenTitulo.Click
        lblDll.Text = Reflection.Assembly.GetExecutingAssembly().GetName().Name
        lblDll.Visible = True
    End Sub


#Region "Declaraciones Públicas de Variables"
    'Ventana única
    Private Shared _Instance As frm_Principal

    ''' <summary>
    ''' When a form already exists it is only activated, and the arguments of this call are ignored.
    ''' </summary>
    Public Shared ReadOnly Property Instance(conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal tamaño As Utilidades.Redimensionar, ByVal idiomaTrad As String) As frm_Principal
        Get
            If _Instance Is Nothing Then
                _Instance = New frm_Principal(conexion, disco, proc, tamaño, idiomaTrad)
            Else
                _Instance.Activate()
            End If

            Return _Instance
        End Get

    End Property

#End Region


#Region "Conexión con Informes"
    ''' <summary>
    ''' Conexión a la BD para que se pueda ejecutar informes
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AbroConexionInformes()
        'Conexión con Informes
        Dim StrCnInformes As String = FormIni.ProviderSQL & Application.StartupPath + FormIni.cn.BDCn

        ' Uses the provider, the startup path and BDCn, the same file as AbrirBD.
        pConnectionInformes = New OleDbConnection(StrCnInformes)

    End Sub

#End Region

    Private Sub AbrirBD()

        Dim VarConnect As String = FormIni.ProviderSQL & Application.StartupPath + FormIni.cn.BDCn

        cn_oleDb = New OleDbConnection(VarConnect)

        ' An exception from Open is caught and ignored here; the connection then stays closed.
        Try
            cn_oleDb.Open()
        Catch ex As Exception
        End Try

    End Sub

    Public Sub lanzarPrincipal()


        ' InitializeComponent sets control texts, so the flag is held False while it runs to keep
        ' the TextChanged handlers from reacting.
        NuevaModificacion = False
        InitializeComponent()


        NuevaModificacion = True

        ' The colour scheme is looked up by assembly name plus the form's type name.
        estilo_formulario = New Utilidades.Colorear(cn_oleDb, disco, procesador, System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & "." & Me.GetType.ToString())
        estilo_formulario.ColorearFormulario(Me)

        'ajustamos el formulario al tamaño de pantalla
        redimensionar.ObtenerDimensiones(OldAncho, OldAlto)
        ' CambiarTamaño takes the size to scale from, then the size to scale to, as in
        ' Form_ResizeEnd; here the designer size is scaled to the dimensions read just before.
        redimensionar.CambiarTamaño(Me, Me.Width, Me.Height, OldAncho, OldAlto, False)

        OldAncho = Me.Width
        OldAlto = Me.Height

        'Determinamos si se permite la modificación de datos
        ModificarSeccion = estilo_formulario.ObtenerRestriccionModificar(Me.Name)


    End Sub

    Public Function obtenerNombreBD() As String
        Dim nombreBD As String = ""

        ' File name up to ".bd": a DataSource of "C:\x\Demo.bd" gives "DEMO" after upper-casing.
        ' SQL Server style connection strings use the Database property instead.
        nombreBD = Split(Path.GetFileName(cn_oleDb.DataSource), ".bd")(0)

        If LCase(cn_oleDb.ConnectionString).Contains("initial catalog") Or LCase(cn_oleDb.ConnectionString).Contains("database") Then
            nombreBD = cn_oleDb.Database
        End If

        Return UCase(nombreBD)
    End Function

    Private Sub Form_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin

        OldAncho = Me.Width
        OldAlto = Me.Height

    End Sub

    Private Sub Form_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Dim NuevoAncho As Double = Me.Width
        Dim NuevoAlto As Double = Me.Height

        ' Puts the form back to its old size so CambiarTamaño scales every control from the last
        ' known geometry: dragging 800x600 to 1000x750 restores 800x600, then scales to 1000x750.
        Me.Width = CInt(OldAncho)
        Me.Height = CInt(OldAlto)

        redimensionar.CambiarTamaño(Me, OldAncho, OldAlto, NuevoAncho, NuevoAlto, False)

        'guardamos valores
        OldAncho = Me.Width
        OldAlto = Me.Height

    End Sub

    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Only maximizing is handled here; ordinary drags are handled by ResizeBegin and
        ' ResizeEnd.
        If (Me.WindowState = FormWindowState.Maximized) Then
            Dim NuevoAncho As Double = Me.Width
            Dim NuevoAlto As Double = Me.Height

            Me.Width = CInt(OldAncho)
            Me.Height = CInt(OldAlto)

            redimensionar.CambiarTamaño(Me, OldAncho, OldAlto, NuevoAncho, NuevoAlto, False)
            'guardamos valores
            OldAncho = Me.Width
            OldAlto = Me.Height
        End If
    End Sub

    Private Sub btn_reducir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fr_Zoom1.Click

        redimensionar.ReducirResolucion(Me)


    End Sub

    'Mostrar la leyenda de informacion del botón concreto cuando se posa el puntero del ratón encima
    Private Sub fr_Zoom1_MouseMove(sender As Object, e As MouseEventArgs) Handles fr_Zoom1.MouseMove
        LblInfo_Zoom1.Visible = True
    End Sub

    Private Sub fr_Zoom1_MouseLeave(sender As Object, e As EventArgs) Handles fr_Zoom1.MouseLeave
        LblInfo_Zoom1.Visible = False
    End Sub

    Private Sub fr_Zoom2_MouseMove(sender As Object, e As MouseEventArgs) Handles fr_Zoom2.MouseMove
        LblInfo_Zoom2.Visible = True
    End Sub

    Private Sub fr_Zoom2_MouseLeave(sender As Object, e As EventArgs) Handles fr_Zoom2.MouseLeave
        LblInfo_Zoom2.Visible = False
    End Sub


    Private Sub fr_Zoom3_MouseMove(sender As Object, e As MouseEventArgs) Handles fr_Zoom3.MouseMove
        LblInfo_Zoom3.Visible = True
    End Sub

    Private Sub fr_Zoom3_MouseLeave(sender As Object, e As EventArgs) Handles fr_Zoom3.MouseLeave
        LblInfo_Zoom3.Visible = False
    End Sub


    Private Sub fr_Zoom4_MouseMove(sender As Object, e As MouseEventArgs) Handles fr_Zoom4.MouseMove
        LblInfo_Zoom4.Visible = True
    End Sub

    Private Sub fr_Zoom4_MouseLeave(sender As Object, e As EventArgs) Handles fr_Zoom4.MouseLeave
        LblInfo_Zoom4.Visible = False
    End Sub

    Private Sub fr_Zoom4_Click(sender As Object, e As EventArgs) Handles fr_Zoom4.Click


    End Sub

    Private Sub Bandera_MouseMove(sender As Object, e As MouseEventArgs) Handles Bandera.MouseMove
        lblInfo_bandera.Visible = True
    End Sub

    'Ocultamos la leyenda de informacion cuando deja de mirar la licencia el puntero del ratón
    Private Sub Bandera_MouseLeave(sender As Object, e As EventArgs) Handles Bandera.MouseLeave
        lblInfo_bandera.Visible = False
    End Sub

    Private Sub btnColores_Click(sender As Object, e As EventArgs) Handles fr_Zoom2.Click
        ' Moves to the next colour index and repaints the whole form with it.
        estilo_formulario.AumentarIndicecol()
        estilo_formulario.ColorearFormulario(Me)
    End Sub

    Private Sub fr_Zoom3_Click(sender As Object, e As EventArgs) Handles fr_Zoom3.Click

    End Sub

    Private Sub IniciarControl()
        ' Any culture other than "es-ES" makes Idiomas translate the controls using the main
        ' connection.
        If Cadena2 <> "es-ES" Then
            idioma = New Utilidades.Idiomas
            idioma.TraducirFormulario(cn_oleDb, Me)
        End If
    End Sub

    Private Sub tmrIdiomas_Tick(sender As Object, e As EventArgs) Handles tmrIdiomas.Tick
        ' Fires once: it disables itself, then sets Frame4's height to end 15 pixels above
        ' lbIdiomas.
        tmrIdiomas.Enabled = False
        Frame4.Height = (lbIdiomas.Top - 15)
    End Sub

    ''' <summary>
    ''' funcion que devuelve el disco y el procesador que tiene la tabla general1 en el campo Arbol.
    ''' Con esto identificamos al centro de trabajo
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        disco = ""
        procesador = ""

        ' Uses its own short-lived connection because it runs before cn_oleDb exists; with no
        ' General row both values stay empty.
        Dim strconexion As String = FormIni.ProviderSQL & Application.StartupPath + FormIni.cn.BDCn
        Dim conexion As OleDbConnection = New OleDbConnection(strconexion)
        conexion.Open()

        Dim conGeneral As ConexionBD = New ConexionBD(conexion)

        Dim rsAux As DataTableReader = conGeneral.ConsultaBD_DataTableReader("select General.Arbol from General")

        If rsAux.Read Then
            disco = rsAux.Item("Arbol")

            procesador = rsAux.Item("Arbol")
        End If
        conexion.Close()
    End Sub

End Class
