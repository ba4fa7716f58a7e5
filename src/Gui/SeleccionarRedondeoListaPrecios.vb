' Dialog that lists price-list rounding options in a combo box and reports the chosen id through
' the Seleccion event, or -1 on cancel, before closing.
Namespace Gui
Public Class SeleccionarRedondeoListaPrecios
    Public Sub New(ByVal header_text As String)
        InitializeComponent()
        Me.Text = header_text
        Me.Icon = My.Resources.q3

        ' The combo shows the "nombre" column and yields the row's "id" as SelectedValue.
        Dim dv As DataView = New DataView(ListaPrecios.lista_redondeo())
        With comboSeleccion
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = dv
        End With
    End Sub

    Public Delegate Sub SeleccionEventHandler(seleccion As Integer)
    Public Event Seleccion As SeleccionEventHandler

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' The event is raised before Close, so subscribers handle the choice while the form is
        ' still open.
        RaiseEvent Seleccion(CInt(comboSeleccion.SelectedValue))
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        RaiseEvent Seleccion(-1)
        Me.Close()
    End Sub


End Class
End Namespace
