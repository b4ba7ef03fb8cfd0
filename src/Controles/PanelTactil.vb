' Lays out a list of controls as a grid of NumFilasPanelInterno rows by NumColumnasPanelInterno
' columns inside the inner panel, one page at a time, and the two arrow buttons move between
' pages. MostrarLista sets the list and goes back to page 0. Colocar rebuilds the visible page
' whenever the list, the page or the inner panel's size changes. ObjetoPanel is the cell meant for
' that list: a flat button over a label that raises ClickBoton with itself, so a handler can read
' its Valor.
Namespace Global.PanelTactil

    ''' <summary>
    ''' Panel táctil: muestra los ObjetoPanel de la lista en filas y columnas, una página cada vez,
    ''' y las flechas pasan de página.
    ''' </summary>
    Public Class PanelTactil
        Inherits UserControl

        Public Property ColorActivado As Boolean
        Public Property ColorVisible As Boolean
        Public Property MovimientoActivado As Boolean
        Public Property MovimientoVisible As Boolean
        ''' <summary>
        ''' Both counts must be above zero, since Colocar divides by them. Changing them lays
        ''' nothing out by itself; the change only shows at the next Colocar.
        ''' </summary>
        Public Property NumColumnasPanelInterno As Integer = 3
        Public Property NumFilasPanelInterno As Integer = 5

        Friend ReadOnly interno As New Panel With {.Dock = DockStyle.Fill}
        Friend WithEvents flechaIzq As New Button With {.Text = "<", .Dock = DockStyle.Left, .Width = 40}
        Friend WithEvents flechaDer As New Button With {.Text = ">", .Dock = DockStyle.Right, .Width = 40}
        Private lista As New List(Of Object)
        Private pagina As Integer = 0

        Public Sub New()
            ' The inner panel is added first so that docking gives the arrows their 40 pixels at
            ' each side and the panel fills what is left.
            Controls.Add(interno)
            Controls.Add(flechaIzq)
            Controls.Add(flechaDer)
            ' Any resize of the inner panel runs Colocar again, so the cells follow its new width
            ' and height.
            AddHandler interno.Resize, Sub() Colocar()
        End Sub

        Public Property ColorFondoPanel As Color
            Get
                Return interno.BackColor
            End Get
            Set(ByVal value As Color)
                interno.BackColor = value
            End Set
        End Property

        Public Property FlechaIzqVisible As Boolean
            Get
                Return flechaIzq.Visible
            End Get
            Set(ByVal value As Boolean)
                flechaIzq.Visible = value
            End Set
        End Property

        Public Property FlechaDerVisible As Boolean
            Get
                Return flechaDer.Visible
            End Get
            Set(ByVal value As Boolean)
                flechaDer.Visible = value
            End Set
        End Property

        'Sustituye lo que se muestra por la lista, desde la primera página
        Public Sub MostrarLista(ByVal objetos As List(Of Object))
            ' The caller's list itself is kept, so later changes to it show at the next Colocar.
            lista = objetos
            pagina = 0
            Colocar()
        End Sub

        Private Sub Colocar()
            Dim porPagina As Integer = NumFilasPanelInterno * NumColumnasPanelInterno
            Dim ancho As Integer = interno.Width \ NumColumnasPanelInterno
            Dim alto As Integer = interno.Height \ NumFilasPanelInterno
            ' Clear only takes the previous page's objects out of the panel. They stay in lista
            ' and can be placed again.
            interno.Controls.Clear()
            ' Only the current page's objects are covered. With 15 per page and 20 objects, page 1
            ' shows min(15, 20 - 15) = 5, which are indices 15 to 19. A negative count leaves the
            ' page empty.
            For i As Integer = 0 To Math.Min(porPagina, lista.Count - pagina * porPagina) - 1
                Dim objeto As Control = lista(pagina * porPagina + i)
                ' Cells fill row by row. With 3 columns and a 300 by 500 panel, each cell is 100
                ' by 100, and i = 4 goes to column 4 Mod 3 = 1, row 4 \ 3 = 1. Pixels left over by
                ' the integer division stay unused.
                objeto.SetBounds((i Mod NumColumnasPanelInterno) * ancho, (i \ NumColumnasPanelInterno) * alto, ancho, alto)
                interno.Controls.Add(objeto)
            Next
        End Sub

        Private Sub flechaIzq_Click(sender As Object, e As EventArgs) Handles flechaIzq.Click
            If pagina > 0 Then pagina -= 1
            Colocar()
        End Sub

        Private Sub flechaDer_Click(sender As Object, e As EventArgs) Handles flechaDer.Click
            ' The page moves forward only if the next page would start inside the list. With 15
            ' per page, 15 objects stay on page 0, while 16 allow page 1.
            If (pagina + 1) * NumFilasPanelInterno * NumColumnasPanelInterno < lista.Count Then pagina += 1
            Colocar()
        End Sub
    End Class

    ''' <summary>
    ''' Botón táctil con su etiqueta; al pulsarlo lanza ClickBoton con él mismo.
    ''' </summary>
    Public Class ObjetoPanel
        Inherits UserControl

        Public Event ClickBoton(ByVal sender As Object, ByVal o As Object)
        Public Property Valor As Object
        Public Property MostrarImagen As Boolean
        Public Property ModoTamañoImagenPictureBox As PictureBoxSizeMode

        Friend WithEvents boton As New Button With {.Dock = DockStyle.Fill, .FlatStyle = FlatStyle.Flat}
        Friend ReadOnly etiqueta As New Label With {.Dock = DockStyle.Bottom, .Height = 24}

        Public Sub New()
            Controls.Add(boton)
            Controls.Add(etiqueta)
        End Sub

        Private Sub boton_Click(sender As Object, e As EventArgs) Handles boton.Click
            ' Both arguments are the ObjetoPanel itself, not the inner button, so handlers reach
            ' Valor and the label through it.
            RaiseEvent ClickBoton(Me, Me)
        End Sub

        Public WriteOnly Property VisibleLabel As Boolean
            Set(ByVal value As Boolean)
                etiqueta.Visible = value
            End Set
        End Property

        Public WriteOnly Property AlineacionTextoLabel As ContentAlignment
            Set(ByVal value As ContentAlignment)
                etiqueta.TextAlign = value
            End Set
        End Property

        Public WriteOnly Property ColorLetraLabel As Color
            Set(ByVal value As Color)
                etiqueta.ForeColor = value
            End Set
        End Property

        Public Property TextoLabel As String
            Get
                Return etiqueta.Text
            End Get
            Set(ByVal value As String)
                etiqueta.Text = value
            End Set
        End Property

        Public WriteOnly Property FuenteTextoBoton As Font
            Set(ByVal value As Font)
                boton.Font = value
            End Set
        End Property

        Public WriteOnly Property TextoBoton As String
            Set(ByVal value As String)
                boton.Text = value
            End Set
        End Property

        Public Property ColorBoton As Color
            Get
                Return boton.BackColor
            End Get
            Set(ByVal value As Color)
                boton.BackColor = value
            End Set
        End Property

        Public WriteOnly Property ColorMarcoBoton As Color
            Set(ByVal value As Color)
                boton.FlatAppearance.BorderColor = value
            End Set
        End Property
    End Class

End Namespace
