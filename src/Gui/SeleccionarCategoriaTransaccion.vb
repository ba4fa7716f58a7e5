Namespace Gui
Public Class SeleccionarCategoriaTransaccion
    ''' <summary>
    ''' Manejador de Eventos de Selección
    ''' </summary>
    ''' <param name="id">Id de la Categoría del Item</param>
    ''' <param name="nombre">Nombre de la Categoría del Item</param>
    Public Delegate Sub SeleccionEventHandler(ByVal id As Integer, ByVal nombre As String)

    ''' <summary>
    ''' Evento que se produce cuando se selecciona una categoría
    ''' </summary>
    Public Event Seleccion As SeleccionEventHandler

    Public Sub New(ByVal header_text As String, ByVal tipo As String, Optional ByVal icono As Icon = Nothing)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Text = header_text

        ' Without an icon argument the form uses the default caja icon.
        If IsNothing(icono) Then
            icono = My.Resources.caja
        End If

        cbbCategoria.DataSource = Transaccion.lista_categorias(tipo)
        cbbCategoria.ValueMember = "id"
        cbbCategoria.DisplayMember = "nombre"
        ' Preselects the "not associated" category of the list's type. Any type other than Egresos
        ' falls to Ingresos.
        If tipo = Transaccion.CategoriaTipo.Egresos Then
            cbbCategoria.SelectedValue = Transaccion.CategoriaNoAsociada.Egresos
        Else
            cbbCategoria.SelectedValue = Transaccion.CategoriaNoAsociada.Ingresos
        End If

        Me.Icon = icono
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Handlers run before the form closes. The button's DialogResult OK still reaches
        ' ShowDialog callers.
        RaiseEvent Seleccion(nz_integer(cbbCategoria.SelectedValue), nz_string(cbbCategoria.Text))
        Me.Close()
    End Sub
End Class
End Namespace
