' Drives the sections screen end to end from NUnit on a single-threaded apartment. Each test
' starts from a freshly deleted database rebuilt by running Secciones.sql, opens the main form,
' clicks its controls, and checks both what the form shows and what the tables hold. Modal dialogs
' would block the test thread, so Responder arms a timer before the click that opens one; the
' timer records the dialog's class and message in the shared field visto, can act on it, and
' closes it. Elegir uses Responder to pick an entry in the search list, and Lanzar raises events
' that have no PerformClick. Cerrar disposes every form and closes the connection before the next
' SetUp deletes the file again.
Imports System.Data.OleDb
Imports System.IO
Imports System.Reflection

''' <summary>
''' Un caso por trabajo de la pantalla y las reglas en las que se apoyan, sobre una base nueva hecha
''' con el esquema que se entrega. Los diálogos modales los contesta Responder.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class PruebasSecciones
    ''' <summary>
    ''' Form under test, set by Abrir or directly by a test so that Cerrar can dispose it whichever
    ''' way it was built.
    ''' </summary>
    Private f As frm_Principal
    Private cn As OleDbConnection
    ''' <summary>
    ''' Holds the last dialog seen as "ClassName:message". Responder resets it to empty, so an
    ''' assert made before the timer fires sees an empty string.
    ''' </summary>
    Private visto As String

    <SetUp> Public Sub Preparar()
        ' Sets the shared database name before any form is built; the connection below is opened
        ' with the same value.
        FormIni.cn.BDCn = "\prueba.bd"
        ' Removes the previous test's file so each test sees only what Secciones.sql creates. The
        ' tests rely on that script holding Bebidas, Comidas and Postres with codes 1, 2 and 3.
        File.Delete(Application.StartupPath & "/prueba.bd")
        cn = New OleDbConnection(FormIni.ProviderSQL & Application.StartupPath & FormIni.cn.BDCn)
        cn.Open()
        Ejecutar(File.ReadAllText(TestContext.CurrentContext.TestDirectory & "/Secciones.sql"))
        ' Fixes the UI culture so the Spanish texts in the asserts match. TraduceLosTextosConFila
        ' switches it to English for its own run.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("es-ES")
    End Sub

    <TearDown> Public Sub Cerrar()
        If f IsNot Nothing Then f.Dispose()
        ' OpenForms is copied to a list first because disposing a form removes it from that
        ' collection while it is being enumerated.
        For Each abierto As Form In Application.OpenForms.Cast(Of Form).ToList()
            abierto.Dispose()
        Next
        cn.Close()
    End Sub

    Private Sub Ejecutar(ByVal sql As String)
        Call New OleDbCommand(sql, cn).ExecuteNonQuery()
    End Sub

    Private Function Leer(ByVal sql As String) As Object
        ' Returns the first column of the first row, or Nothing when the query yields no rows; for
        ' example, count(*) gives a single number.
        Dim rs As DataTableReader = New Utilidades.ConexionBD(cn).ConsultaBD_DataTableReader(sql)
        Return If(rs.Read, rs(0), Nothing)
    End Function

    Private Function Abrir() As frm_Principal
        ' Built with the parameterless constructor. DoEvents lets the Load work run before the
        ' caller's asserts read the controls.
        f = New frm_Principal()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    'Contesta el siguiente diálogo modal: anota su clase y mensaje, hace la acción y lo cierra
    Private Sub Responder(Optional ByVal accion As Action(Of Form) = Nothing)
        ' Must be called before the click that opens the dialog, because ShowDialog does not
        ' return to the caller. The timer keeps ticking inside the dialog's own message loop,
        ' every 50 ms.
        visto = ""
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' The newest open form is the dialog once it is up; while it is
                                ' still the main form, the tick returns and waits for the next
                                ' one.
                                Dim d As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                If TypeOf d Is frm_Principal Then Return
                                tm.Stop()
                                ' Only dialogs with a private msgbox_text field add a message.
                                ' Others leave just the class name plus a colon, which is why
                                ' several asserts use StartWith.
                                Dim texto As FieldInfo = d.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                visto = d.GetType().Name & ":" & If(texto Is Nothing, "", texto.GetValue(d))
                                If accion IsNot Nothing Then accion(d)
                                ' Closing ends ShowDialog, so the PerformClick that opened the
                                ' dialog returns and the test goes on.
                                d.Close()
                            End Sub
        tm.Start()
    End Sub

    Private Sub Elegir(ByVal nombre As String)
        Responder(Sub(d)
                      ' An empty name closes the list without choosing, acting as a cancel.
                      ' Otherwise the exact match is selected and Aceptar is clicked;
                      ' FindStringExact gives -1 when there is no match.
                      Dim lista As ListBox = CType(d, Buscar.Secciones).lista
                      If nombre <> "" Then
                          lista.SelectedIndex = lista.FindStringExact(nombre)
                          CType(d, Buscar.Secciones).cmdAceptar.PerformClick()
                      End If
                  End Sub)
    End Sub

    Private Sub Lanzar(ByVal c As Control, ByVal evento As String, ByVal e As EventArgs)
        ' Finds the protected instance method whose single parameter has exactly e's type, for
        ' example OnMouseMove(MouseEventArgs), and calls it as if the user had caused the event.
        c.GetType().GetMethod(evento, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Function Botones() As List(Of PanelTactil.ObjetoPanel)
        ' Takes the panel's buttons in Controls order, which the tests treat as the order shown on
        ' screen.
        Return f.panelSecciones.interno.Controls.Cast(Of PanelTactil.ObjetoPanel).ToList()
    End Function

    <Test> Public Sub ArrancaYMuestraLaPrimeraSeccion()
        Abrir()
        Assert.That(f.Visible)
        Assert.That(f.txtnombre.Text, [Is].EqualTo("Bebidas"))
        Assert.That(f.txtcodigo.Text, [Is].EqualTo("1"))
        Assert.That(f.fm_boton.Visible, [Is].False)
    End Sub

    <Test> Public Sub InstanceAbreUnaSolaVentana()
        Dim primera = frm_Principal.Instance(cn, "CENTRO", "CENTRO", New Utilidades.Redimensionar(cn, "CENTRO", "CENTRO"), "es-ES")
        f = primera
        primera.Show()
        Assert.That(primera.txtnombre.Text, [Is].EqualTo("Bebidas"))
        ' While the window is open, Instance ignores its arguments and returns the same form;
        ' after cmd_Salir, a new call builds a different one.
        Assert.That(frm_Principal.Instance(cn, "", "", Nothing, ""), [Is].SameAs(primera))
        primera.cmd_Salir.PerformClick()
        Assert.That(frm_Principal.Instance(cn, "CENTRO", "CENTRO", New Utilidades.Redimensionar(cn, "", ""), "es-ES"), [Is].Not.SameAs(primera))
    End Sub

    <Test> Public Sub PanelEnOrdenYNavegacionAcotada()
        ' Giving Postres position 0 puts it first, so the order is Postres, Bebidas, Comidas.
        ' Anterior from Bebidas reaches Postres, and three Siguiente clicks stop at Comidas
        ' instead of running past the end.
        Ejecutar("update SeccionesObjetos set posicion=0 where codigo=3")
        Abrir()
        Assert.That(Botones().Select(Function(b) b.TextoLabel), [Is].EqualTo({"Postres", "Bebidas", "Comidas"}))
        Assert.That(Botones()(2).ColorBoton.ToArgb, [Is].EqualTo(-32768))
        f.cmdAnterior.PerformClick()
        Assert.That(f.txtnombre.Text, [Is].EqualTo("Postres"))
        f.cmdSiguiente.PerformClick()
        f.cmdSiguiente.PerformClick()
        f.cmdSiguiente.PerformClick()
        Assert.That(f.txtnombre.Text, [Is].EqualTo("Comidas"))
        f.cmdPrimero.PerformClick()
        Assert.That(f.txtnombre.Text, [Is].EqualTo("Postres"))
        f.cmdUltimo.PerformClick()
        Assert.That(f.txtnombre.Text, [Is].EqualTo("Comidas"))
        ' Button index 1 is Bebidas in this order, so clicking it loads that section into the
        ' fields.
        Botones()(1).boton.PerformClick()
        Assert.That(f.txtnombre.Text, [Is].EqualTo("Bebidas"))
    End Sub

    <Test> Public Sub NuevaSeccionYLimite()
        Abrir()
        ' The proposed code is 4, one above the highest of the three existing codes.
        f.cmdNuevo.PerformClick()
        Assert.That(f.txtcodigo.Text, [Is].EqualTo("4"))
        f.txtnombre.Text = "Vinos"
        f.cmdAceptar.PerformClick()
        ' The new row is stored active, with no colour and no position.
        Assert.That(Leer("select count(*) from SeccionesObjetos where codigo=4 and Nombre='Vinos' and SIGUE=1 and colorfondo is null and posicion is null"), [Is].EqualTo(1))
        Assert.That(Botones().Select(Function(b) b.TextoLabel), Has.Member("Vinos"))
        Assert.That(f.fm_boton.Visible, [Is].False)
        ' With four sections now stored, a limit of 4 makes the next Nuevo show the limit dialog
        ' and leave the current record in place.
        Ejecutar("update Configuracion set limitenew=4 where Tabla='General'")
        Responder()
        f.cmdNuevo.PerformClick()
        Assert.That(visto, Does.StartWith("frmAvisoLimite"))
        Assert.That(f.txtnombre.Text, [Is].EqualTo("Vinos"))
    End Sub

    <Test> Public Sub CodigosPropuestos_TablaVaciaYCodigoOcupado()
        ' With every row inactive, the proposal restarts at 1.
        Ejecutar("update SeccionesObjetos set SIGUE=0")
        Abrir()
        f.cmdNuevo.PerformClick()
        Assert.That(f.txtcodigo.Text, [Is].EqualTo("1"))
        ' Second case: codes 1 and 2 active, code 3 with a text value in codigo_o_descripcion, and
        ' inactive rows 4 and 5 added. The asserted proposal is 5.
        Ejecutar("update SeccionesObjetos set SIGUE=1 where codigo<3; update SeccionesObjetos set codigo_o_descripcion='3x' where codigo=3")
        Ejecutar("insert into SeccionesObjetos values (4, '3', 'Vieja', null, 4, 0); insert into SeccionesObjetos values (5, '4', 'Otra', null, 5, 0)")
        f.cmdNuevo.PerformClick()
        Assert.That(f.txtcodigo.Text, [Is].EqualTo("5"))
    End Sub

    <Test> Public Sub ModificarCancelarYErrores()
        Abrir()
        ' Editing the name shows the edit panel fm_boton; Cancelar reloads the stored name.
        f.txtnombre.Text = "Refrescos"
        Assert.That(f.fm_boton.Visible)
        f.cmdCancelar.PerformClick()
        Assert.That(f.txtnombre.Text, [Is].EqualTo("Bebidas"))
        ' bt_botonSig also opens the panel. After Aceptar the row holds the new name and position
        ' 2, read back joined as "Refrescos2".
        f.bt_botonSig.PerformClick()
        Assert.That(f.fm_boton.Visible)
        f.txtnombre.Text = "Refrescos"
        f.cmdAceptar.PerformClick()
        Assert.That(Leer("select Nombre || posicion from SeccionesObjetos where codigo=1"), [Is].EqualTo("Refrescos2"))
        ' Code 2 belongs to Comidas, so Aceptar shows the duplicate message. An empty name then
        ' shows its own message, and neither attempt changes the stored row.
        f.txtcodigo.Text = "2"
        Responder()
        f.cmdAceptar.PerformClick()
        Assert.That(visto, [Is].EqualTo("MessageBoxForm:El CÓDIGO ya existe para: Comidas"))
        f.txtcodigo.Text = "1"
        f.txtnombre.Text = ""
        Responder()
        f.cmdAceptar.PerformClick()
        Assert.That(visto, [Is].EqualTo("MessageBoxForm:Debe indicar el nombre de la sección"))
        Assert.That(Leer("select Nombre from SeccionesObjetos where codigo=1"), [Is].EqualTo("Refrescos"))
    End Sub

    <Test> Public Sub ColorGuardadoVuelveIgual()
        ' The colour is stored as its ARGB integer in text. Loading puts it on both cmdColor and
        ' the section's panel button.
        Ejecutar("update SeccionesObjetos set colorfondo='" & Color.Red.ToArgb & "' where codigo=1")
        Abrir()
        Assert.That(f.cmdColor.BackColor.ToArgb, [Is].EqualTo(Color.Red.ToArgb))
        Assert.That(Botones()(0).ColorBoton.ToArgb, [Is].EqualTo(Color.Red.ToArgb))
    End Sub

    <Test> Public Sub SinLicenciaNoSeEliminaNiRecupera()
        Abrir()
        ' The new database has no licence row, so Eliminar and Recuperar both show the expiry
        ' dialog. The edit panel stays hidden and all three sections remain.
        Responder()
        f.cmdEliminar.PerformClick()
        Assert.That(visto, Does.StartWith("frmModCaducado"))
        Assert.That(f.fm_boton.Visible, [Is].False)
        Responder()
        f.cmdRecuperar.PerformClick()
        Assert.That(visto, Does.StartWith("frmModCaducado"))
        Assert.That(Leer("select count(*) from Secciones"), [Is].EqualTo(3))
    End Sub

    <Test> Public Sub RecuperarDevuelveLaEliminada()
        Ejecutar("update SeccionesObjetos set SIGUE=0 where codigo=3")
        ' Cancelling the list makes Recuperar return FormIni.Salir and leaves code 3 inactive.
        ' Choosing Postres returns "code$name", "3$Postres", and sets SIGUE back to 1.
        Elegir("")
        Assert.That(New Recuperar.Secciones().Recuperar(cn), [Is].EqualTo(FormIni.Salir))
        Assert.That(Leer("select SIGUE from SeccionesObjetos where codigo=3"), [Is].EqualTo(0))
        Elegir("Postres")
        Assert.That(New Recuperar.Secciones().Recuperar(cn), [Is].EqualTo("3$Postres"))
        Assert.That(Leer("select SIGUE from SeccionesObjetos where codigo=3"), [Is].EqualTo(1))
    End Sub

    <Test> Public Sub BuscarMuestraLaElegida()
        Abrir()
        Elegir("")
        f.cmdBuscar.PerformClick()
        Assert.That(f.txtnombre.Text, [Is].EqualTo("Bebidas"))
        Elegir("Postres")
        f.cmdBuscar.PerformClick()
        Assert.That(f.txtnombre.Text, [Is].EqualTo("Postres"))
    End Sub

    <Test> Public Sub AyudaAbreLaPagina()
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "abridor")
        Directory.CreateDirectory(carpeta)
        File.WriteAllText(carpeta & "/xdg-open", "#!/bin/sh" & vbLf & "echo ""$@"" > " & carpeta & "/abierto" & vbLf)
        Process.Start("chmod", "+x " & carpeta & "/xdg-open").WaitForExit()
        File.Delete(carpeta & "/abierto")
        Environment.SetEnvironmentVariable("PATH", carpeta & ":" & Environment.GetEnvironmentVariable("PATH"))
        Abrir()
        f.cmd_Ayuda.PerformClick()
        Dim espera As Stopwatch = Stopwatch.StartNew()
        While Not File.Exists(carpeta & "/abierto") AndAlso espera.ElapsedMilliseconds < 5000
            Threading.Thread.Sleep(50)
        End While
        Dim pagina As String = New Uri(File.ReadAllText(carpeta & "/abierto").Trim()).LocalPath
        Assert.That(pagina, [Is].EqualTo(Path.Combine(Application.StartupPath, "secciones.asp")))
    End Sub

    <Test> Public Sub BanderaAbreConfiguracionRegional()
        Abrir()
        ' Bandera is clicked through OnClick by reflection. Single() expects exactly one regional
        ' form open, and accepting stores the decimals under Arbol 'CENTROCENTRO'.
        Lanzar(f.Bandera, "OnClick", EventArgs.Empty)
        Dim regional As ConfRegional.frm_Principal = Application.OpenForms.OfType(Of ConfRegional.frm_Principal).Single()
        Assert.That(regional.numDecimales.Value, [Is].EqualTo(2))
        regional.numDecimales.Value = 3
        regional.cmdAceptar.PerformClick()
        Assert.That(Leer("select Decimales from Monetario where Arbol='CENTROCENTRO'"), [Is].EqualTo(3))
    End Sub

    <Test> Public Sub ReducirYCambiarColores()
        Abrir()
        Dim ancho As Integer = f.Width
        ' Zoom1 sets the width to 80 %, allowing 1 pixel for rounding. Each Zoom2 click moves to
        ' the next colour scheme and saves its index in ColoresFormulario; after the first click
        ' that index is 1.
        f.fr_Zoom1.PerformClick()
        Assert.That(f.Width, [Is].EqualTo(CInt(ancho * 0.8)).Within(1))
        f.fr_Zoom2.PerformClick()
        Assert.That(f.fr_cabecera.BackColor.ToArgb, [Is].EqualTo(-14730657))
        Assert.That(f.Panel4.BackColor, [Is].EqualTo(Color.Silver))
        Assert.That(Leer("select Indice from ColoresFormulario"), [Is].EqualTo(1))
        f.fr_Zoom2.PerformClick()
        f.fr_Zoom2.PerformClick()
        Assert.That(f.fr_cabecera.BackColor.ToArgb, [Is].EqualTo(-13619152))
    End Sub

    <Test> Public Sub RedimensionarEscalaCadaControl()
        Abrir()
        Dim ancho As Integer = f.Width
        Dim alto As Integer = f.Height
        Dim boton As Rectangle = f.cmdNuevo.Bounds
        Dim letra As Single = f.txtnombre.Font.Size
        ' The resize is wrapped in OnResizeBegin and OnResizeEnd as a user drag would be. Halving
        ' the size should halve positions, widths and font size: a Top of 400 becomes 200.
        Lanzar(f, "OnResizeBegin", EventArgs.Empty)
        f.Size = New Size(ancho \ 2, alto \ 2)
        Lanzar(f, "OnResizeEnd", EventArgs.Empty)
        Assert.That(f.Width, [Is].EqualTo(ancho \ 2))
        Assert.That(f.cmdNuevo.Top, [Is].EqualTo(boton.Top / 2).Within(1))
        Assert.That(f.cmdNuevo.Width, [Is].EqualTo(boton.Width / 2).Within(1))
        Assert.That(f.txtnombre.Font.Size, [Is].EqualTo(letra / 2).Within(0.5))
    End Sub

    <Test> Public Sub LeyendasYNombreDelEnsamblado()
        Abrir()
        ' Moving over a control shows its hint label, and leaving it hides the label again.
        Lanzar(f.fr_Zoom1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0))
        Assert.That(f.LblInfo_Zoom1.Visible)
        Lanzar(f.fr_Zoom1, "OnMouseLeave", EventArgs.Empty)
        Assert.That(f.LblInfo_Zoom1.Visible, [Is].False)
        Lanzar(f.Bandera, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0))
        Assert.That(f.lblInfo_bandera.Visible)
        ' Clicking the title image shows the name of the assembly that contains frm_Principal.
        f.ImagenTitulo.PerformClick()
        Assert.That(f.lblDll.Text, [Is].EqualTo(GetType(frm_Principal).Assembly.GetName().Name))
    End Sub

    <Test> Public Sub TraduceLosTextosConFila()
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-GB")
        ' Built with language "en-GB". Texts that have a translation change, while cmdPrimero
        ' keeps "Primero".
        f = New frm_Principal(cn, "CENTRO", "CENTRO", New Utilidades.Redimensionar(cn, "", ""), "en-GB")
        Assert.That(f.lblTitulo.Text, [Is].EqualTo("Sections"))
        Assert.That(f.cmdNuevo.Text, [Is].EqualTo("New"))
        Assert.That(f.cmdPrimero.Text, [Is].EqualTo("Primero"))
        f.Dispose()
        f = New frm_Principal(cn, "CENTRO", "CENTRO", New Utilidades.Redimensionar(cn, "", ""), "es-ES")
        Assert.That(f.lblTitulo.Text, [Is].EqualTo("Secciones"))
    End Sub

    <Test> Public Sub LicenciaCaducadaCierraLaPantalla()
        ' Adds a licence for CENTROCENTRO whose period is already over. Opening the form then
        ' shows the expiry dialog, and the form ends up closed or hidden.
        Ejecutar("insert into Licencias values ('CENTROCENTRO', '3', '2020-01-01', '2020-12-31')")
        Responder()
        Abrir()
        ' An extra message pump lets the timer tick after Load has shown the dialog.
        Application.DoEvents()
        Assert.That(visto, Does.StartWith("frmModCaducado"))
        Assert.That(f.IsDisposed OrElse Not f.Visible)
    End Sub

    <Test> Public Sub MigracionCopiaAltasYCambios()
        ' With migration type SQL, saves are also copied to SeccionesMigracion, both for a new row
        ' and for changes. A name with an apostrophe is saved in between, and the last save must
        ' still reach both tables.
        Ejecutar("update Migracion set TipoMigracion='SQL'")
        Abrir()
        f.cmdNuevo.PerformClick()
        f.txtnombre.Text = "Vinos"
        f.cmdAceptar.PerformClick()
        Assert.That(Leer("select Nombre from SeccionesMigracion where codigo=4"), [Is].EqualTo("Vinos"))
        f.txtnombre.Text = "L'Avi"
        f.cmdAceptar.PerformClick()
        f.txtnombre.Text = "Cavas"
        f.cmdAceptar.PerformClick()
        Assert.That(Leer("select Nombre from SeccionesMigracion where codigo=4"), [Is].EqualTo("Cavas"))
        Assert.That(Leer("select Nombre from SeccionesObjetos where codigo=4"), [Is].EqualTo("Cavas"))
    End Sub
End Class
