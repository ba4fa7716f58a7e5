Namespace Gui
''' <summary>
''' Switches the active company (F7): the chosen row of empresas becomes Sesion.empresa and
''' Actualizado tells the open modules to refresh.
''' </summary>
Public Class EmpresaActual
    Public Event Actualizado()

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Icon = My.Resources.q3

        With comboEmpresas
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = Empresa.lista_combo()
            If Not IsNothing(Sesion.empresa) Then .SelectedValue = Sesion.empresa.id
        End With

    End Sub
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If IsNothing(comboEmpresas.SelectedValue) Then Exit Sub
        Sesion.empresa = New Empresa(CInt(comboEmpresas.SelectedValue))
        RaiseEvent Actualizado()
        Me.Close()
    End Sub
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
End Namespace
